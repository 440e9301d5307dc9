' Stand-in browser engine (stub): a renderer is not rebuilt here. Mono's WebBrowser loads this
' assembly when MONO_BROWSER_ENGINE=webkit and uses Mono.WebKit.WebBrowser as its
' Mono.WebBrowser.IWebBrowser. Visual Basic cannot implement that interface, so every call
' arrives at the remoting proxy Engine, which fetches pages (WebClient, so http_proxy applies),
' parses them with HtmlAgilityPack, answers the DOM calls that the program makes, submits forms,
' raises LoadFinished and shows the page's text in a read-only text box. It renders nothing else.
Imports System.Collections
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Activation
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Text
Imports System.Web
Imports HtmlAgilityPack
Imports Mono.WebBrowser
Imports Mono.WebBrowser.DOM

Namespace Mono.WebKit

    <EngineProxy()> _
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

    <AttributeUsage(AttributeTargets.Class)> _
    Public Class EngineProxyAttribute
        Inherits ProxyAttribute

        Public Overrides Function CreateInstance(ByVal serverType As Type) As MarshalByRefObject
            Return CType(New Engine(New Page, Nothing).GetTransparentProxy(), MarshalByRefObject)
        End Function
    End Class

    ''' <summary>
    ''' One browser pane: its window, address, parsed page and LoadFinished handlers.
    ''' </summary>
    Friend Class Page
        Public Control As Control
        Public Url As String
        Public Doc As New HtmlDocument
        Public LoadFinished As LoadFinishedEventHandler
        Public View As TextBox
    End Class

    ''' <summary>
    ''' Answers the calls made on the browser (Node Nothing) and on its DOM: the document, an
    ''' element (Node), or a collection (Items).
    ''' </summary>
    Friend Class Engine
        Inherits RealProxy
        Implements IRemotingTypeInfo

        Private _Page As Page
        Private _Node As HtmlNode
        Private _Items As List(Of Object)
        Private _Clicked As HtmlNode

        Public Sub New(ByVal page As Page, ByVal node As HtmlNode)
            MyBase.New(GetType(MarshalByRefObject))
            _Page = page
            _Node = node
        End Sub

        Public Property TypeName() As String Implements IRemotingTypeInfo.TypeName
            Get
                Return GetType(MarshalByRefObject).FullName
            End Get
            Set(ByVal value As String)
            End Set
        End Property

        Public Function CanCastTo(ByVal fromType As Type, ByVal o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return True
        End Function

        Private Function Wrap(ByVal node As HtmlNode) As Object
            If node Is Nothing Then Return Nothing
            Return New Engine(_Page, node).GetTransparentProxy()
        End Function

        Private Function WrapAll(ByVal nodes As IEnumerable(Of HtmlNode)) As Object
            Dim list As New Engine(_Page, Nothing)
            list._Items = nodes.Select(Function(n) Wrap(n)).ToList()
            Return list.GetTransparentProxy()
        End Function

        Public Overrides Function Invoke(ByVal msg As IMessage) As IMessage
            If TypeOf msg Is IConstructionCallMessage Then
                Return New Constructed(GetTransparentProxy())
            End If
            Dim c As IMethodCallMessage = CType(msg, IMethodCallMessage)
            Dim result As Object = Answer(c.MethodName, c.Args)
            Dim returnType As Type = CType(c.MethodBase, MethodInfo).ReturnType
            If result Is Nothing AndAlso returnType.IsValueType AndAlso returnType IsNot GetType(Void) Then
                result = Activator.CreateInstance(returnType)
            End If
            Return New ReturnMessage(result, Nothing, 0, c.LogicalCallContext, c)
        End Function

        Private Function Answer(ByVal name As String, ByVal args As Object()) As Object
            If _Items IsNot Nothing Then
                Return If(name = "GetEnumerator", _Items.GetEnumerator(), Nothing)
            End If
            Select Case name
                Case "Load"
                    _Page.Control = Control.FromHandle(CType(args(0), IntPtr))
                    Return True
                Case "get_Navigation", "get_Window" : Return GetTransparentProxy()
                Case "get_Document" : Return Wrap(_Page.Doc.DocumentNode)
                Case "add_LoadFinished"
                    _Page.LoadFinished = CType([Delegate].Combine(_Page.LoadFinished, CType(args(0), [Delegate])), LoadFinishedEventHandler)
                Case "Go" : Go(CStr(args(0)))
                Case "get_Url" : Return _Page.Url
                Case "get_Body"
                    ' A page with no body tag, such as a saved table, is all body, as in IE.
                    Return Wrap(If(_Page.Doc.DocumentNode.SelectSingleNode("//body"), _Page.Doc.DocumentNode))
                Case "GetElementById" : Return Wrap(_Page.Doc.GetElementbyId(CStr(args(0))))
                Case "GetElementsByTagName" : Return WrapAll(_Node.Descendants(CStr(args(0)).ToLower()))
                Case "get_Owner"
                    ' HtmlElement.InvokeMember asks the element's document to run the script, so
                    ' the document given here remembers the element.
                    Dim owner As New Engine(_Page, _Page.Doc.DocumentNode)
                    owner._Clicked = _Node
                    Return owner.GetTransparentProxy()
                Case "InvokeScript"
                    ' Runs no script. Only a call whose text contains click(), made through the
                    ' document that get_Owner returned for an element, submits that element's
                    ' form; a browser engine would execute the script.
                    If _Clicked IsNot Nothing AndAlso CStr(args(0)).Contains("click()") Then Submit(_Clicked)
                Case "get_InnerHTML" : Return _Node.InnerHtml
                Case "get_Style" : Return _Node.GetAttributeValue("style", "")
                Case "set_Style" : _Node.SetAttributeValue("style", CStr(args(0)))
                Case "GetAttribute" : Return _Node.GetAttributeValue(AttributeName(args(0)), "")
                Case "SetAttribute" : _Node.SetAttributeValue(AttributeName(args(0)), CStr(args(1)))
            End Select
            ' Any member not named above returns Nothing, or the zero value of a value type
            ' through Invoke, where a browser engine gives the real value.
            Return Nothing
        End Function

        ''' <summary>
        ''' IE's DOM names the class attribute className.
        ''' </summary>
        Private Shared Function AttributeName(ByVal name As Object) As String
            If CStr(name) = "className" Then Return "class"
            Return CStr(name)
        End Function

        ''' <summary>
        ''' Loads the address (http, or a file on disk) and raises LoadFinished once Go has returned.
        ''' </summary>
        Private Sub Go(ByVal url As String)
            If String.IsNullOrEmpty(url) Then Return
            Dim html As String
            Try
                If url.StartsWith("http", StringComparison.OrdinalIgnoreCase) Then
                    Using client As New WebClient
                        Dim data As Byte() = client.DownloadData(url)
                        html = Charset(client.ResponseHeaders("Content-Type"), data).GetString(data)
                    End Using
                Else
                    Dim data As Byte() = File.ReadAllBytes(url)
                    html = New StreamReader(New MemoryStream(data), Charset(Nothing, data)).ReadToEnd()
                End If
            Catch ex As System.Exception
                html = "<html><head><title>无法显示网页</title></head><body><h1>无法显示网页</h1><p>" & HttpUtility.HtmlEncode(url & ": " & ex.Message) & "</p></body></html>"
            End Try
            Dim doc As New HtmlDocument
            doc.LoadHtml(html)
            _Page.Url = url
            _Page.Doc = doc
            Dim page As Page = _Page
            page.Control.BeginInvoke(New MethodInvoker(Sub() Finish(page, doc, url)))
        End Sub

        ''' <summary>
        ''' The charset of the Content-Type header, else of the page's meta tag, else UTF-8.
        ''' </summary>
        Private Shared Function Charset(ByVal contentType As String, ByVal data As Byte()) As Encoding
            Dim head As String = Encoding.ASCII.GetString(data, 0, Math.Min(data.Length, 1024))
            Dim m As RegularExpressions.Match = RegularExpressions.Regex.Match(contentType & " " & head, "charset\s*=\s*[""']?([\w-]+)", RegularExpressions.RegexOptions.IgnoreCase)
            Try
                If m.Success Then Return Encoding.GetEncoding(m.Groups(1).Value)
            Catch ex As ArgumentException
            End Try
            Return Encoding.UTF8
        End Function

        Private Shared Sub Finish(ByVal page As Page, ByVal doc As HtmlDocument, ByVal url As String)
            ' The page shows whatever its handlers did, as in a browser.
            Try
                If page.LoadFinished IsNot Nothing Then page.LoadFinished(page, New LoadFinishedEventArgs(url))
            Finally
                If page.Doc Is doc Then Show(page)
            End Try
        End Sub

        Private Shared Sub Show(ByVal page As Page)
            If page.View Is Nothing Then
                page.View = New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}
                page.Control.Controls.Add(page.View)
            End If
            Dim text As New StringBuilder
            Show(page.Doc.DocumentNode, text)
            page.View.Text = RegularExpressions.Regex.Replace(text.ToString(), "\s*\n\s*", vbCrLf).Trim()
        End Sub

        ''' <summary>
        ''' Writes the text of the page, with each field's value in brackets and hidden parts left out.
        ''' </summary>
        Private Shared Sub Show(ByVal node As HtmlNode, ByVal text As StringBuilder)
            Select Case node.Name
                Case "script", "style", "head" : Return
                Case "#text" : text.Append(HtmlEntity.DeEntitize(node.InnerText).Trim()).Append(" ") : Return
                Case "input", "textarea"
                    If node.GetAttributeValue("type", "") <> "hidden" Then text.Append("[").Append(node.GetAttributeValue("value", "")).Append("] ")
                    Return
                Case "br", "p", "div", "tr", "table", "form", "li", "h1", "h2", "h3" : text.AppendLine()
            End Select
            If node.GetAttributeValue("style", "").Replace(" ", "").ToLower().Contains("display:none") Then Return
            For Each child As HtmlNode In node.ChildNodes
                Show(child, text)
            Next
        End Sub

        ''' <summary>
        ''' Clicking a button submits its form: a GET of the form's action (or the page's address)
        ''' with the form's fields and the button's own name and value.
        ''' </summary>
        Private Sub Submit(ByVal button As HtmlNode)
            Dim form As HtmlNode = button.Ancestors("form").FirstOrDefault()
            If form Is Nothing Then Return
            Dim fields As New List(Of String)
            ' Every named field is sent with its value attribute, so unchecked boxes and radios
            ' are included and a select sends its own value attribute. A browser leaves unchecked
            ' ones out and sends the selected option's value.
            For Each field As HtmlNode In form.Descendants().Where(Function(n) n.Name = "input" OrElse n.Name = "textarea" OrElse n.Name = "select")
                Dim type As String = field.GetAttributeValue("type", "text").ToLower()
                If field.GetAttributeValue("name", "") = "" Then Continue For
                If (type = "submit" OrElse type = "button" OrElse type = "image") AndAlso field IsNot button Then Continue For
                fields.Add(HttpUtility.UrlEncode(field.GetAttributeValue("name", "")) & "=" & HttpUtility.UrlEncode(field.GetAttributeValue("value", "")))
            Next
            Dim action As New Uri(New Uri(_Page.Url), HttpUtility.HtmlDecode(form.GetAttributeValue("action", _Page.Url)))
            ' Always a GET, whatever the form's method attribute says, and GetLeftPart drops any
            ' query already in the action; a browser sends a POST body for method="post".
            Go(action.GetLeftPart(UriPartial.Path) & "?" & String.Join("&", fields))
        End Sub
    End Class

    ''' <summary>
    ''' The answer to the constructor's message: Mono's own ConstructionResponse fails on it.
    ''' </summary>
    Friend Class Constructed
        Implements IConstructionReturnMessage

        Private _ReturnValue As Object

        Public Sub New(ByVal returnValue As Object)
            _ReturnValue = returnValue
        End Sub

        Public ReadOnly Property ReturnValue() As Object Implements IMethodReturnMessage.ReturnValue
            Get
                Return _ReturnValue
            End Get
        End Property

        Public ReadOnly Property Exception() As System.Exception Implements IMethodReturnMessage.Exception
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property NoArgs() As Object() Implements IMethodReturnMessage.OutArgs, IMethodMessage.Args
            Get
                Return New Object() {}
            End Get
        End Property

        Public ReadOnly Property Count() As Integer Implements IMethodMessage.ArgCount, IMethodReturnMessage.OutArgCount
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property Properties() As IDictionary Implements IMessage.Properties
            Get
                Return New Hashtable
            End Get
        End Property

        Public ReadOnly Property None() As Object Implements IMethodMessage.MethodSignature
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Name() As String Implements IMethodMessage.MethodName, IMethodMessage.TypeName, IMethodMessage.Uri
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property HasVarArgs() As Boolean Implements IMethodMessage.HasVarArgs
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property LogicalCallContext() As LogicalCallContext Implements IMethodMessage.LogicalCallContext
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property MethodBase() As MethodBase Implements IMethodMessage.MethodBase
            Get
                Return Nothing
            End Get
        End Property

        Public Function GetArg(ByVal index As Integer) As Object Implements IMethodMessage.GetArg, IMethodReturnMessage.GetOutArg
            Return Nothing
        End Function

        Public Function GetArgName(ByVal index As Integer) As String Implements IMethodMessage.GetArgName, IMethodReturnMessage.GetOutArgName
            Return Nothing
        End Function
    End Class

End Namespace
