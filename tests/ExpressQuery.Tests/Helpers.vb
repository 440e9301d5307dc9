Imports System.Reflection
Imports ExpressQuery

' The forms share one message loop thread at a time, so the tests run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Helpers

    ''' <summary>
    ''' Opens frmMain as the program does and waits until WebBrowser1 and WebBrowser2 have loaded.
    ''' </summary>
    Function Start() As frmMain
        Dim f As New frmMain
        f.Show()
        Wait(Function() f.WebBrowser1.Document IsNot Nothing AndAlso f.WebBrowser2.Document IsNot Nothing)
        Return f
    End Function

    ''' <summary>
    ''' Runs the message loop until done holds, for at most 15 seconds.
    ''' </summary>
    Sub Wait(ByVal done As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(15)
        Do Until done() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' Raises the control's click as a user's click does: LinkClicked for a link, else Click.
    ''' </summary>
    Sub Click(ByVal control As Control)
        Dim link As LinkLabel = TryCast(control, LinkLabel)
        If link IsNot Nothing Then
            Raise(control, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(link.Links(0)))
        Else
            Raise(control, "OnClick", EventArgs.Empty)
        End If
    End Sub

    Private Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        control.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Type() {e.GetType()}, Nothing).Invoke(control, New Object() {e})
    End Sub

    ''' <summary>
    ''' Types the number, clicks the courier's link and waits until WebBrowser1's page holds the text.
    ''' </summary>
    Function Track(ByVal f As frmMain, ByVal number As String, ByVal link As LinkLabel, ByVal text As String) As HtmlDocument
        f.tbCode.Text = number
        Click(link)
        Wait(Function() f.WebBrowser1.Document IsNot Nothing AndAlso f.WebBrowser1.Document.Body.InnerHtml.Contains(text))
        Return f.WebBrowser1.Document
    End Function

    ''' <summary>
    ''' The addresses of WebBrowser1's pages whose DocumentCompleted went through frmMain's own
    ''' handler without an exception: this handler comes after it and runs only when it returned.
    ''' </summary>
    Function Completed(ByVal f As frmMain) As List(Of Uri)
        Dim urls As New List(Of Uri)
        AddHandler f.WebBrowser1.DocumentCompleted, Sub(sender, e) urls.Add(e.Url)
        Return urls
    End Function

    Function Names(ByVal list As ComboBox) As String()
        Return list.Items.Cast(Of DataRowView)().Select(Function(row) CStr(row("Name"))).ToArray()
    End Function
End Module
