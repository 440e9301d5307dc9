' Stand-in web sites (stub): the courier sites, the ad server, the stats page and the search site
' cannot be reached from here. The program reaches this one server on the loopback port given as
' its argument through http_proxy, and it answers by the whole address that the code names:
' sites.txt holds each courier's form and result pages, parcels.txt the parcels' records and
' phones.txt the lines that the search finds.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web

Module Program

    Private _Folder As String = AppDomain.CurrentDomain.BaseDirectory

    Sub Main(ByVal args As String())
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://+:" & args(0) & "/")
        listener.Start()
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim html As String = Nothing
            Try
                html = Answer(context.Request.RawUrl)
            Catch ex As Exception
                Console.Error.WriteLine(ex)
            End Try
            If html Is Nothing Then
                context.Response.StatusCode = 404
                html = "Not Found"
            End If
            Dim data As Byte() = Encoding.UTF8.GetBytes(html)
            context.Response.ContentType = "text/html; charset=utf-8"
            context.Response.OutputStream.Write(data, 0, data.Length)
            context.Response.Close()
        Loop
    End Sub

    ''' <summary>
    ''' The page for an address such as http://www.zto.cn/bill.aspx?ID=1, or Nothing.
    ''' </summary>
    Private Function Answer(ByVal rawUrl As String) As String
        Dim url As New Uri(rawUrl)
        Dim address As String = url.Host & url.AbsolutePath
        Dim query As String = If(rawUrl.Contains("?"), rawUrl.Substring(rawUrl.IndexOf("?"c) + 1), "")
        If address.StartsWith("www.adserver.example/asp/AD") Then
            Return Page("<p>广告位 " & Path.GetFileNameWithoutExtension(url.AbsolutePath) & "</p>")
        ElseIf address = "www.stats.example/Analytics_ExpressQuery.asp" Then
            Return Page("<p>访问统计</p>")
        ElseIf address = "www.baidu.com/s" Then
            Return Search(HttpUtility.ParseQueryString(query, Encoding.GetEncoding("GB2312"))("wd"))
        End If
        Dim fields As Specialized.NameValueCollection = HttpUtility.ParseQueryString(query, Encoding.UTF8)
        For Each site As String() In Lines("sites.txt")
            If Not address.Equals(site(1), StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim form As String = site(5)
            Dim number As String = fields(site(2))
            Dim rows As String = String.Concat(Lines("parcels.txt").Where(Function(p) p(0) = site(0) AndAlso p(1) = number).Select(Function(p) String.Format(If(site(4) = "", "<tr><td>{0}</td><td>{1}</td><td>{2}</td></tr>", site(4)), p(2), p(3), p(4))))
            If rows <> "" Then Return Page(String.Format(site(3), rows, HttpUtility.HtmlEncode(number), form))
            Return Page(form)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The lines of phones.txt that hold every word of the query.
    ''' </summary>
    Private Function Search(ByVal words As String) As String
        Dim found As String() = File.ReadAllLines(Path.Combine(_Folder, "phones.txt")).Where(Function(l) words.Split(" "c).All(Function(w) l.Contains(w))).ToArray()
        Dim html As String = "<h3>" & HttpUtility.HtmlEncode(words) & "</h3>"
        If found.Length = 0 Then Return Page(html & "<p>没有找到相关结果。</p>")
        Return Page(html & String.Concat(found.Select(Function(l) "<p>" & HttpUtility.HtmlEncode(l) & "</p>")))
    End Function

    ''' <summary>
    ''' The lines of a data file split at |, comments left out; \t stands for a tab.
    ''' </summary>
    Private Function Lines(ByVal name As String) As IEnumerable(Of String())
        Return File.ReadAllLines(Path.Combine(_Folder, name)).Where(Function(l) l <> "" AndAlso Not l.StartsWith("#")).Select(Function(l) l.Replace("\t", vbTab).Split("|"c))
    End Function

    Private Function Page(ByVal body As String) As String
        Return "<html><head><meta charset=""utf-8""></head><body>" & body & "</body></html>"
    End Function
End Module
