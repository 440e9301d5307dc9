Imports System.Configuration
Imports MySqlConnector

''' <summary>
''' 数据库访问：连接字符串取自本程序的 App.config（ExpressQuery.exe.config）中的 ExpressQuery，出错时异常交给调用者处理
''' </summary>
Public Class SQLHelper

    ''' <summary>
    ''' 执行查询，从第 startRecord 行起最多取 maxRecords 行
    ''' </summary>
    Public Function ReturnDataTable(ByVal strSql As String, ByVal Parameters As MySqlParameter(), ByVal startRecord As Integer, ByVal maxRecords As Integer, ByVal cmdType As CommandType) As DataTable
        Dim dt As New DataTable
        ' Opens the .config file beside the assembly that holds SQLHelper, not the host process's
        ' default config, so tests can change that file. A missing ExpressQuery entry gives
        ' Nothing, and the next line then throws.
        Dim config As Configuration = ConfigurationManager.OpenExeConfiguration(GetType(SQLHelper).Assembly.Location)
        Using conn As New MySqlConnection(config.ConnectionStrings.ConnectionStrings("ExpressQuery").ConnectionString)
            Dim cmd As New MySqlCommand(strSql, conn)
            cmd.CommandType = cmdType
            If Parameters IsNot Nothing Then
                cmd.Parameters.AddRange(Parameters)
            End If
            Dim da As New MySqlDataAdapter(cmd)
            ' Fill skips startRecord rows and keeps at most maxRecords; a maxRecords of 0 keeps
            ' every row from startRecord on. The adapter opens and closes the connection itself.
            da.Fill(startRecord, maxRecords, dt)
        End Using
        Return dt
    End Function
End Class
