Imports ExpressQuery

''' <summary>
''' A courier link opens the courier's page through the stand-in web sites (stubs/websites), and
''' WebBrowser1_DocumentCompleted does that courier's steps.
''' </summary>
Public Class TrackingTests

    ''' <summary>
    ''' The file the program saves a courier's result table to, in Application.StartupPath; the ZTO,
    ''' STO and TTK tests read it back.
    ''' </summary>
    Private ReadOnly _Current As String = Path.Combine(Application.StartupPath, "Current.html")

    <Fact>
    Public Sub ZtoSavesTheRecordsTableWithoutMouseHandlers()
        Using f As frmMain = Start()
            Track(f, "123456789013", f.lbCo14, "已签收")
            Assert.EndsWith("Current.html", f.WebBrowser1.Url.LocalPath)
            Assert.Contains("已签收", f.WebBrowser1.Document.Body.InnerHtml)
            Dim saved As String = File.ReadAllText(_Current)
            ' The saved text must begin with the table element itself and keep no onmouse
            ' attributes, so only the records table is written, without its mouse handlers.
            Assert.StartsWith("<table", saved)
            Assert.Contains("已签收", saved)
            Assert.DoesNotContain("onmouse", saved)
        End Using
    End Sub

    <Fact>
    Public Sub StoFillsItsFormAndSavesTheResultTable()
        Using f As frmMain = Start()
            ' Completed is hooked before tracking so that every load passing frmMain's handler is
            ' recorded, including the later load of the saved file.
            Dim done As List(Of Uri) = Completed(f)
            Track(f, "123456789099", f.lbCo15, "VerifyCode.aspx")
            Assert.Equal("123456789099", f.WebBrowser1.Document.GetElementById("wen").GetAttribute("value"))
            Track(f, "123456789014", f.lbCo15, "已签收")
            ' The saved table holds no VerifyCode.aspx and has no Button1.
            Wait(Function() done.Any(Function(url) url.IsFile))
            ' A file address proves that the saved Current.html loaded and went through frmMain's
            ' handler without an exception.
            Assert.Contains(done, Function(url) url.IsFile)
            Dim saved As String = File.ReadAllText(_Current)
            Assert.StartsWith("<table", saved)
            Assert.Contains("已签收", saved)
        End Using
    End Sub

    <Fact>
    Public Sub TtkTurnsLinksIntoPlainAttributes()
        Using f As frmMain = Start()
            Track(f, "66012345678901", f.lbCo21, "已签收")
            ' TTK's result is saved and then loaded, so the test waits for the move to
            ' Current.html before reading the file.
            Wait(Function() f.WebBrowser1.Url.LocalPath.EndsWith("Current.html"))
            Dim saved As String = File.ReadAllText(_Current)
            ' Links survive only as an h attribute holding the old address, so the saved page has
            ' no href left to follow.
            Assert.Contains(" h=""site.asp", saved)
            Assert.DoesNotContain("href", saved)
        End Using
    End Sub

    <Theory>
    <InlineData("1012345673", "lbCo10", "txtJobNoList=1012345673")>
    <InlineData("123456789012", "lbCo13", "trackNbrs=123456789012")>
    Public Sub FilledFormIsSubmittedAndTheResultLoads(ByVal number As String, ByVal link As String, ByVal query As String)
        Using f As frmMain = Start()
            Dim page As HtmlDocument = Track(f, number, CType(f.Controls(link), LinkLabel), "已签收")
            Assert.Contains("已签收", page.Body.InnerHtml)
            ' The query shows that the result came from the filled form, not only that some page
            ' showed 已签收.
            Assert.Contains(query, f.WebBrowser1.Url.Query)
        End Using
    End Sub

    <Theory>
    <InlineData("EA123456789CN", "lbCo01")>
    <InlineData("20261201", "lbCo02")>
    <InlineData("701234567", "lbCo06")>
    <InlineData("1012345670", "lbCo07")>
    Public Sub ResultOfTheFilledFormHasNoFormAndLoads(ByVal number As String, ByVal link As String)
        Using f As frmMain = Start()
            Dim done As List(Of Uri) = Completed(f)
            Dim form As HtmlDocument = Track(f, number, CType(f.Controls(link), LinkLabel), "查询")
            form.GetElementsByTagName("input").Cast(Of HtmlElement)().Last().InvokeMember("click")
            ' Only a completed load whose query holds the number counts, so the form page loaded
            ' earlier is not taken for the result.
            Wait(Function() done.Any(Function(url) url.Query.Contains(number)))
            Assert.Contains(done, Function(url) url.Query.Contains(number))
            Assert.Contains("已签收", f.WebBrowser1.Document.Body.InnerHtml)
        End Using
    End Sub

    <Fact>
    Public Sub EmsHidesTheCellsBeforeTheFormAndFillsBothFields()
        Using f As frmMain = Start()
            Dim page As HtmlDocument = Track(f, "EA123456789CN", f.lbCo01, "mailNum")
            Dim cells As HtmlElement() = page.GetElementsByTagName("td").Cast(Of HtmlElement)().ToArray()
            ' Of the four cells, the two before the form must carry display:none and the other two
            ' no style; Style can be Nothing, so it is turned into an empty string first.
            Assert.Equal(New String() {"display:none", "display:none", "", ""}, cells.Select(Function(c) If(c.Style, "")))
            Assert.Equal("EA123456789CN", page.GetElementById("mailNum").GetAttribute("value"))
            Assert.Equal("EA123456789CN", page.GetElementById("muMailNum").GetAttribute("value"))
        End Using
    End Sub

    <Fact>
    Public Sub NumberInTheAddressShowsTheRecords()
        Using f As frmMain = Start()
            Dim page As HtmlDocument = Track(f, "50123456", f.lbCo04, "已签收")
            Assert.Contains("已签收", page.Body.InnerHtml)
            ' Here the number travels in the address itself as hwbh=50123456 rather than through a
            ' filled form.
            Assert.Contains("hwbh=50123456", f.WebBrowser1.Url.Query)
        End Using
    End Sub
End Class
