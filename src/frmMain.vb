' Looks up a parcel number typed into tbCode on courier web pages shown in WebBrowser1, and also
' runs a web search for a courier's phone number by area. Typing runs ChkCo, which shows only the
' courier links whose group fits the number's length. A link click stores the courier in
' _CurrentCo and calls Query, which navigates WebBrowser1. Each finished page then reaches
' WebBrowser1_DocumentCompleted, which reads _CurrentCo to fill in the form, scroll to it, or cut
' out a result table that is saved to Current.html and reloaded. Three cascading area combo boxes
' are filled from an Area table through SQLHelper, and bLook builds the search text from them.
Imports System.IO
Imports System.Text
Imports System.Web

Public Class frmMain

    ''' <summary>
    ''' Set only by the lbCoNN link handlers and read by both Query and
    ''' WebBrowser1_DocumentCompleted, so page handling follows whichever link was clicked last.
    ''' Until a link is clicked it holds 默认 (0), which neither Select Case handles.
    ''' </summary>
    Private _CurrentCo As EXPRESS_CO
    ''' <summary>
    ''' Folder that holds Current.html, the file WebBrowser1_DocumentCompleted writes extracted
    ''' result tables to. It is set first in frmMain_Load, before any page can complete.
    ''' </summary>
    Private _AppPath As String

    ''' <summary>
    ''' Each value equals the number in its link label's name (lbCo01 sets 1 … lbCo22 sets 22), and
    ''' that pairing is the only link between a label and its courier.
    ''' </summary>
    Private Enum EXPRESS_CO As Integer
        默认 = 0
        邮政特快专递EMS = 1
        佳怡物流 = 2
        德邦物流 = 3
        天地华宇 = 4
        新邦物流 = 5
        佳吉快运 = 6
        圆通快递 = 7
        一邦速递 = 8
        星辰急便 = 9
        CCES快递 = 10
        宅急送 = 11
        安捷快递 = 12
        联邦快递 = 13
        中通快递 = 14
        申通快递 = 15
        顺丰快递 = 16
        快捷快递 = 17
        汇通快运 = 18
        韵达快递 = 19
        邮政平邮包裹 = 20
        天天快递 = 21
        中铁快递 = 22
    End Enum

    ''' <summary>
    ''' ChkCo runs before lbCo_Location, and both run before the area combo boxes are bound.
    ''' WebBrowser1's first page completes while _CurrentCo is still 默认, so that page only gets the
    ''' scroll to the top.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '获得当前路径
        _AppPath = System.Windows.Forms.Application.StartupPath()
        ' With tbCode still empty, the length matches no case, so every courier link starts
        ' hidden.
        Me.ChkCo()
        Me.lbCo_Location()
        Me.WebBrowser2.Navigate("http://www.adserver.example/asp/AD1.asp")
        Me.WebBrowser1.Navigate("http://www.adserver.example/asp/AD2.asp")
        Me.WebBrowser3.Navigate("http://www.adserver.example/asp/AD3.asp")
        WebBrowser4.Navigate("http://www.stats.example/Analytics_ExpressQuery.asp")

        ' Binding ComboBoxArea1 sets its DataSource, which raises SelectedIndexChanged. That fills
        ' ComboBoxArea2, and its own change in turn fills ComboBoxArea3.
        ComboBoxCo.SelectedIndex = 0
        Me.BindArea(Me.ComboBoxArea1)
        ' Title is the assembly's product name followed by its version string.
        Me.Text = My.Application.Info.ProductName & String.Format(" 版本 {0}", My.Application.Info.Version.ToString)

        ' The picture starts hidden; only Query's count of 8s shows it.
        PictureBox1.Hide()
    End Sub
    ''' <summary>
    ''' 查询公司图标定位
    ''' </summary>
    Private Sub lbCo_Location()
        ' x1 and y1 are read before any label moves, so every group starts at lbCo01's position
        ' from the designer.
        Dim x1, y1 As Integer

        x1 = Me.lbCo01.Location.X
        y1 = Me.lbCo01.Location.Y

        ' Labels are placed in rows that match ChkCo's length groups: 02–05, 06, 07–12, 13–16,
        ' then 01 with 18–20, then 21–22. Each row starts at (x1, y1), and each next label sits 10
        ' pixels right of the one before. Rows overlap on screen, which works because ChkCo makes
        ' at most one group visible. Example: lbCo02 at x 20 with width 60 puts lbCo03 at 20 + 60
        ' + 10 = 90.
        Me.lbCo02.Location = New System.Drawing.Point(x1, y1)
        Me.lbCo03.Location = New System.Drawing.Point((Me.lbCo02.Location.X + Me.lbCo02.Size.Width + 10), y1)
        Me.lbCo04.Location = New System.Drawing.Point((Me.lbCo03.Location.X + Me.lbCo03.Size.Width + 10), y1)
        Me.lbCo05.Location = New System.Drawing.Point((Me.lbCo04.Location.X + Me.lbCo04.Size.Width + 10), y1)

        Me.lbCo06.Location = New System.Drawing.Point(x1, y1)
        Me.lbCo07.Location = New System.Drawing.Point(x1, y1)
        Me.lbCo08.Location = New System.Drawing.Point((Me.lbCo07.Location.X + Me.lbCo07.Size.Width + 10), y1)
        Me.lbCo09.Location = New System.Drawing.Point((Me.lbCo08.Location.X + Me.lbCo08.Size.Width + 10), y1)
        Me.lbCo10.Location = New System.Drawing.Point((Me.lbCo09.Location.X + Me.lbCo09.Size.Width + 10), y1)
        Me.lbCo11.Location = New System.Drawing.Point((Me.lbCo10.Location.X + Me.lbCo10.Size.Width + 10), y1)
        Me.lbCo12.Location = New System.Drawing.Point((Me.lbCo11.Location.X + Me.lbCo11.Size.Width + 10), y1)

        Me.lbCo13.Location = New System.Drawing.Point(x1, y1)
        Me.lbCo14.Location = New System.Drawing.Point((Me.lbCo13.Location.X + Me.lbCo13.Size.Width + 10), y1)
        Me.lbCo15.Location = New System.Drawing.Point((Me.lbCo14.Location.X + Me.lbCo14.Size.Width + 10), y1)
        Me.lbCo16.Location = New System.Drawing.Point((Me.lbCo15.Location.X + Me.lbCo15.Size.Width + 10), y1)

        ' lbCo01 goes back to its own starting point. It must be placed before lbCo18, whose X is
        ' computed from lbCo01's position and width.
        Me.lbCo01.Location = New System.Drawing.Point(x1, y1)
        Me.lbCo18.Location = New System.Drawing.Point((Me.lbCo01.Location.X + Me.lbCo01.Size.Width + 10), y1)
        Me.lbCo19.Location = New System.Drawing.Point((Me.lbCo18.Location.X + Me.lbCo18.Size.Width + 10), y1)
        Me.lbCo20.Location = New System.Drawing.Point((Me.lbCo19.Location.X + Me.lbCo19.Size.Width + 10), y1)

        Me.lbCo21.Location = New System.Drawing.Point(x1, y1)
        Me.lbCo22.Location = New System.Drawing.Point((Me.lbCo21.Location.X + Me.lbCo21.Size.Width + 10), y1)
    End Sub

    ''' <summary>
    ''' 检查查询公司
    ''' </summary>
    Private Sub ChkCo()

        ' Every link is hidden first, so a length that matches no case (such as 11, an empty box,
        ' or more than 14 characters) leaves none visible.
        Me.lbCo01.Visible = False
        Me.lbCo02.Visible = False
        Me.lbCo03.Visible = False
        Me.lbCo04.Visible = False
        Me.lbCo05.Visible = False
        Me.lbCo06.Visible = False
        Me.lbCo07.Visible = False
        Me.lbCo08.Visible = False
        Me.lbCo09.Visible = False
        Me.lbCo10.Visible = False
        Me.lbCo11.Visible = False
        Me.lbCo12.Visible = False
        Me.lbCo13.Visible = False
        Me.lbCo14.Visible = False
        Me.lbCo15.Visible = False
        Me.lbCo16.Visible = False
        Me.lbCo17.Visible = False
        Me.lbCo18.Visible = False
        Me.lbCo19.Visible = False
        Me.lbCo20.Visible = False
        Me.lbCo21.Visible = False
        Me.lbCo22.Visible = False

        ' Trimming before measuring makes surrounding spaces not count. When trimming changes the
        ' text, this assignment raises tbCode.TextChanged and runs ChkCo again on the already
        ' trimmed text.
        Me.tbCode.Text = Me.tbCode.Text.Trim()

        ' The length alone picks the group: 8 shows links 02–05, 9 shows 06, 10 shows 07–12, 12
        ' shows 13–16, 13 shows 01 and 18–20, and 14 shows 21 and 22.
        Select Case Me.tbCode.Text.Length

            Case 8
                Me.lbCo02.Visible = True
                Me.lbCo03.Visible = True
                Me.lbCo04.Visible = True
                Me.lbCo05.Visible = True

            Case 9
                Me.lbCo06.Visible = True

            Case 10
                Me.lbCo07.Visible = True
                Me.lbCo08.Visible = True
                Me.lbCo09.Visible = True
                Me.lbCo10.Visible = True
                Me.lbCo11.Visible = True
                Me.lbCo12.Visible = True


            Case 12
                Me.lbCo13.Visible = True
                Me.lbCo14.Visible = True
                Me.lbCo15.Visible = True
                Me.lbCo16.Visible = True

            Case 13
                Me.lbCo01.Visible = True
                Me.lbCo18.Visible = True
                Me.lbCo19.Visible = True
                Me.lbCo20.Visible = True

            Case 14
                Me.lbCo21.Visible = True
                Me.lbCo22.Visible = True

        End Select
    End Sub

    ''' <summary>
    ''' Query reads tbCode as it is, already trimmed by ChkCo, and only starts navigation. Any
    ''' filling in or cutting of the result happens later in WebBrowser1_DocumentCompleted once the
    ''' page has loaded.
    ''' </summary>
    Private Sub Query()

        Dim strCode As String = Me.tbCode.Text
        Dim intCount As Integer = 0

        '在单号中统计8的个数
        For i As Integer = 1 To strCode.Length
            ' Mid is 1-based, so the loop runs from 1 to Length. Example: "88018000" has 8s at
            ' positions 1, 2 and 5, giving intCount 3, so the picture is shown.
            If Mid(strCode, i, 1) = "8" Then
                intCount += 1
            End If
        Next

        '8的个数少于3时隐藏警示图片
        If intCount < 3 Then
            Me.PictureBox1.Hide()
        Else
            Me.PictureBox1.Show()
        End If

        ' Some cases put the number straight into the URL's query string and need no page work
        ' later. The others load an entry form that DocumentCompleted fills in. 快捷快递 (17) and 默认
        ' have no navigation, so WebBrowser1 keeps its current page.
        Select Case _CurrentCo

            Case EXPRESS_CO.邮政特快专递EMS
                Me.WebBrowser1.Navigate("http://www.ems.com.cn/qcgzOutQueryAction.do?reqCode=gotoSearch")

            Case EXPRESS_CO.佳怡物流
                Me.WebBrowser1.Navigate("http://222.171.26.2/etms_jy/jiayi56.do")

            Case EXPRESS_CO.德邦物流
                Me.WebBrowser1.Navigate("http://www.deppon.com/online/Tracking.aspx?catid=41|133")

            Case EXPRESS_CO.天地华宇
                Me.WebBrowser1.Navigate("http://www.hoau.net/khfw/?load=/drd/drd2.bak.php&hwbh=" & strCode)

            Case EXPRESS_CO.新邦物流
                Me.WebBrowser1.Navigate("http://www.xbwl.cn/bho/goods!list.action?pageType=02&subType=0&fw=220&&sn=" & strCode)

            Case EXPRESS_CO.佳吉快运
                Me.WebBrowser1.Navigate("http://www.jiaji.com/CustomerService3.asp")

            Case EXPRESS_CO.圆通快递
                Me.WebBrowser1.Navigate("http://www.yto.net.cn/service/service.asp")

            Case EXPRESS_CO.一邦速递
                Me.WebBrowser1.Navigate("http://ebon-express.com:8080/ebon/kefu/kuaijianzuizong.jsp?show=1")

            Case EXPRESS_CO.星辰急便
                ' The number is joined into the URL without encoding; the fixed escaped parameters
                ' after it are sent exactly as written.
                Me.WebBrowser1.Navigate("http://www.4006688400.com/Search/?WCode=" & strCode & "&WSort=%d4%cb%b5%a5%ba%c5&TK=7")

            Case EXPRESS_CO.CCES快递
                Me.WebBrowser1.Navigate("http://222.73.182.28/express_oa/ui/trackpod_cces/frmtrackpod_cces.aspx")

            Case EXPRESS_CO.宅急送
                Me.WebBrowser1.Navigate("http://www.zjs.com.cn/WS_Business/WS_Business_GoodsTrack.aspx?id=6")

            Case EXPRESS_CO.安捷快递
                Me.WebBrowser1.Navigate("http://123.234.230.40/tesecpt/webform1.aspx?name=" & strCode)

            Case EXPRESS_CO.联邦快递
                Me.WebBrowser1.Navigate("http://www.fedex.com/Tracking?cntry_code=cn")

            Case EXPRESS_CO.中通快递
                Me.WebBrowser1.Navigate("http://www.zto.cn/bill.aspx?ID=" & strCode)

            Case EXPRESS_CO.申通快递
                Me.WebBrowser1.Navigate("http://115.238.55.94:8081/result.aspx?wen=" & strCode)

            Case EXPRESS_CO.顺丰快递
                Me.WebBrowser1.Navigate("http://www.sf-express.com/tabid/68/Default.aspx")

            Case EXPRESS_CO.快捷快递

            Case EXPRESS_CO.汇通快运
                Me.WebBrowser1.Navigate("http://www.htky365.com/")

            Case EXPRESS_CO.韵达快递
                Me.WebBrowser1.Navigate("http://www.yundaex.com/")

            Case EXPRESS_CO.邮政平邮包裹
                Me.WebBrowser1.Navigate("http://yjcx.chinapost.com.cn/")

            Case EXPRESS_CO.天天快递
                Me.WebBrowser1.Navigate("http://61.172.202.147/webquery/query.asp?wen=" & strCode)

            Case EXPRESS_CO.中铁快递
                Me.WebBrowser1.Navigate("http://www.cre.cn/")

        End Select
    End Sub

    ''' <summary>
    ''' Clicks the element with id Button1 on WebBrowser1's current page, so that page must contain
    ''' such an element.
    ''' </summary>
    Private Sub 申通_点击()
        Dim doc As HtmlDocument = WebBrowser1.Document
        doc.GetElementById("Button1").InvokeMember("click")
    End Sub
    ''' <summary>
    ''' 给定文档读取完毕事件，定位、去多余信息、自动填单号、保存文档，重复文档读取完毕并加载保存的文档
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

        ' Every completed page is first scrolled to the top. Each case below then scrolls to its
        ' own fixed offsets for that site's layout.
        WebBrowser1.Document.Window.ScrollTo(0, 0)

        Dim blExit As Boolean
        ' The same file is overwritten (append False) each time a table is extracted, so it only
        ' ever holds the latest result.
        Dim strPath As String = _AppPath & "\Current.html"
        ' Cases decide whether this is the entry form or the result page by searching this body
        ' HTML for marker text. InStr is 1-based, returns 0 when nothing is found, and
        ' CompareMethod.Text ignores case.
        Dim strHtml As String = Me.WebBrowser1.Document.Body.InnerHtml
        Dim intFind As Integer
        Dim allTd As HtmlElementCollection
        Dim currentElement As HtmlElement

        Dim intStart As Integer
        Dim sw As StreamWriter

        Dim strCode As String = Me.tbCode.Text

        Select Case _CurrentCo

            Case EXPRESS_CO.邮政特快专递EMS
                ' The result page that the form brings back has no form, and is left as it is.
                If WebBrowser1.Document.GetElementById("mailNum") Is Nothing Then Exit Select

                ' Under IE's document model the class attribute is read through the name
                ' "className". Every td before the first td of class r-border is hidden. That td
                ' and all later ones stay visible.
                allTd = Me.WebBrowser1.Document.GetElementsByTagName("td")
                For Each currentElement In allTd
                    If currentElement.GetAttribute("className") = "r-border" Then
                        Exit For
                    End If
                    currentElement.Style = "display:none"
                Next

                WebBrowser1.Document.Window.ScrollTo(200, 280)
                ' The number goes into both mailNum and muMailNum; the user still submits the
                ' form.
                WebBrowser1.Document.GetElementById("mailNum").SetAttribute("value", strCode)
                WebBrowser1.Document.GetElementById("muMailNum").SetAttribute("value", strCode)

            Case EXPRESS_CO.佳怡物流
                If WebBrowser1.Document.GetElementById("OrderNo") Is Nothing Then Exit Select
                WebBrowser1.Document.Window.ScrollTo(400, 220)
                WebBrowser1.Document.GetElementById("OrderNo").SetAttribute("value", strCode)

            Case EXPRESS_CO.德邦物流
                ' When the marker text is present the page is a result and is only scrolled.
                ' Otherwise it is taken as the form, and the number is put into showBillList.
                intFind = InStr(strHtml, "运单状态", CompareMethod.Text)
                If intFind > 0 Then
                    WebBrowser1.Document.Window.ScrollTo(220, 500)
                Else
                    WebBrowser1.Document.Window.ScrollTo(220, 120)
                    WebBrowser1.Document.GetElementById("showBillList").SetAttribute("value", strCode)
                End If

            ' 天地华宇 and 新邦物流 carry the number in Query's URL, so their pages need no work here.
            Case EXPRESS_CO.天地华宇

            Case EXPRESS_CO.新邦物流


            Case EXPRESS_CO.佳吉快运
                If WebBrowser1.Document.GetElementById("CargoID") Is Nothing Then Exit Select
                WebBrowser1.Document.Window.ScrollTo(250, 150)
                WebBrowser1.Document.GetElementById("CargoID").SetAttribute("value", strCode)

            Case EXPRESS_CO.圆通快递
                ' Setting target to _self keeps the result in WebBrowser1, so it raises this
                ' handler instead of opening another window. The result page has no form.
                If WebBrowser1.Document.GetElementById("mail3") Is Nothing Then Exit Select
                WebBrowser1.Document.GetElementById("mail3").SetAttribute("target", "_self")
                WebBrowser1.Document.Window.ScrollTo(210, 300)
                WebBrowser1.Document.GetElementById("NumberText").SetAttribute("value", strCode)

            Case EXPRESS_CO.一邦速递
                ' The marker must be preceded by exactly nine tab characters to match, so a change
                ' in the page's whitespace makes it look like the form page.
                intFind = InStr(strHtml, vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "追踪信息", CompareMethod.Text)
                If intFind > 0 Then
                    WebBrowser1.Document.Window.ScrollTo(220, 500)
                Else
                    WebBrowser1.Document.Window.ScrollTo(500, 250)
                End If

            Case EXPRESS_CO.星辰急便
                WebBrowser1.Document.Window.ScrollTo(120, 500)


            Case EXPRESS_CO.CCES快递

                ' On the form page the number is filled in and btnQuery is clicked. The result
                ' page that loads next contains the marker text and is only scrolled, which ends
                ' the cycle.
                intFind = InStr(strHtml, "扫描时间", CompareMethod.Text)
                If intFind > 0 Then
                    WebBrowser1.Document.Window.ScrollTo(0, 200)
                Else
                    WebBrowser1.Document.Window.ScrollTo(0, 100)
                    WebBrowser1.Document.GetElementById("txtJobNoList").SetAttribute("value", strCode)
                    WebBrowser1.Document.GetElementById("btnQuery").InvokeMember("click")
                End If

            Case EXPRESS_CO.宅急送
                intFind = InStr(strHtml, "货物跟踪信息", CompareMethod.Text)
                If intFind > 0 Then
                    WebBrowser1.Document.Window.ScrollTo(200, 150)
                Else
                    WebBrowser1.Document.Window.ScrollTo(320, 350)
                    ' The id looked up is the field's full server-generated name.
                    WebBrowser1.Document.GetElementById("ctl00$Content1$TextBox1").SetAttribute("value", strCode)
                End If

            Case EXPRESS_CO.安捷快递

            Case EXPRESS_CO.联邦快递
                intFind = InStr(strHtml, "概要结果", CompareMethod.Text)
                If intFind > 0 Then
                    WebBrowser1.Document.Window.ScrollTo(0, 120)
                Else
                    WebBrowser1.Document.Window.ScrollTo(180, 350)
                    ' Like the case above, the number is submitted automatically, and the returned
                    ' page is recognised by its marker text.
                    WebBrowser1.Document.GetElementById("trackNbrs").SetAttribute("value", strCode)
                    WebBrowser1.Document.GetElementById("trackSubmitButton").InvokeMember("click")
                End If

            Case EXPRESS_CO.中通快递

                ' The table taken is the first "<table" after the marker. Mid$ gets the length
                ' from the first "</table" after that, so the closing tag is left out. Example: in
                ' "ab<table x>r</table>", intStart is 3 and the end is 13, giving Mid$(…, 3, 10) =
                ' "<table x>r".
                intStart = InStr(strHtml, "跟踪记录", CompareMethod.Text)
                If intStart > 0 Then

                    intStart = InStr(intStart, strHtml, "<table", CompareMethod.Text)
                    strHtml = Mid$(strHtml, intStart, InStr(intStart, strHtml, "</table", CompareMethod.Text) - intStart)
                    ' Replacing with Nothing deletes every "onmouse" substring, so attributes such
                    ' as onmouseover lose their handler names.
                    strHtml = strHtml.Replace("onmouse", Nothing)

                    ' blExit sends the cut-down HTML to Current.html after the Select.
                    blExit = True

                End If

            Case EXPRESS_CO.申通快递
                ' A page holding VerifyCode.aspx is handled as the form or the result. Any other
                ' web page is taken as the entry page, and Button1 is clicked to move on; the saved
                ' table, loaded from the file, is left as it is.
                intFind = InStr(strHtml, "VerifyCode.aspx", CompareMethod.Text)
                If intFind > 0 Then
                    intFind = InStr(strHtml, "您当前的位置", CompareMethod.Text)
                    If intFind > 0 Then
                        ' intFind is reused here as the start position, so the table taken is the
                        ' first one after the location text.
                        intStart = InStr(intFind, strHtml, "<table", CompareMethod.Text)
                        strHtml = Mid$(strHtml, intStart, InStr(intStart, strHtml, "</table", CompareMethod.Text) - intStart)
                        ' Turning every "href" into "h" leaves the saved links inert.
                        strHtml = strHtml.Replace("href", "h")
                        blExit = True
                    Else
                        WebBrowser1.Document.GetElementById("wen").SetAttribute("value", strCode)
                    End If

                ElseIf Not e.Url.IsFile Then
                    WebBrowser1.Document.GetElementById("Button1").InvokeMember("click")
                End If

            Case EXPRESS_CO.顺丰快递
                intFind = InStr(strHtml, "概要结果", CompareMethod.Text)
                If intFind > 0 Then
                    WebBrowser1.Document.Window.ScrollTo(0, 120)
                Else
                    ' Targeting the form at _self keeps the submitted result in WebBrowser1, where
                    ' this handler can see it.
                    WebBrowser1.Document.GetElementById("form").SetAttribute("target", "_self")
                    WebBrowser1.Document.Window.ScrollTo(80, 250)
                    WebBrowser1.Document.GetElementById("waybills").SetAttribute("value", strCode)
                End If

            ' No page work is done here, and Query does not navigate for this value.
            Case EXPRESS_CO.快捷快递


            Case EXPRESS_CO.汇通快运
                intFind = InStr(strHtml, "跟踪记录", CompareMethod.Text)
                If intFind > 0 Then
                    WebBrowser1.Document.Window.ScrollTo(250, 350)
                Else
                    ' Only the number is filled in; there is no scroll on the form page.
                    WebBrowser1.Document.GetElementById("inputNumber").SetAttribute("value", strCode)
                End If

            Case EXPRESS_CO.韵达快递
                intFind = InStr(strHtml, "跟踪记录", CompareMethod.Text)
                If intFind > 0 Then
                    WebBrowser1.Document.Window.ScrollTo(250, 350)
                Else
                    WebBrowser1.Document.Window.ScrollTo(0, 350)
                End If

            Case EXPRESS_CO.邮政平邮包裹
                ' The result page is recognised by an image file name in its HTML rather than by
                ' text.
                intFind = InStr(strHtml, "gkcx_17.gif", CompareMethod.Text)
                If intFind > 0 Then
                    WebBrowser1.Document.Window.ScrollTo(0, 350)
                Else
                    WebBrowser1.Document.Window.ScrollTo(150, 50)
                    WebBrowser1.Document.GetElementById("mailCode").SetAttribute("value", strCode)
                End If

            Case EXPRESS_CO.天天快递
                ' Same extraction as the case with value 14, except that links are disabled by
                ' renaming href instead of removing mouse handlers.
                intStart = InStr(strHtml, "跟踪记录", CompareMethod.Text)
                If intStart > 0 Then

                    intStart = InStr(intStart, strHtml, "<table", CompareMethod.Text)
                    strHtml = Mid$(strHtml, intStart, InStr(intStart, strHtml, "</table", CompareMethod.Text) - intStart)
                    strHtml = strHtml.Replace("href", "h")
                    blExit = True

                End If

            Case EXPRESS_CO.中铁快递
                intFind = InStr(strHtml, "温馨提示", CompareMethod.Text)
                If intFind > 0 Then
                    WebBrowser1.Document.Window.ScrollTo(200, 0)
                Else
                    ' Like the case with value 16, the form is retargeted to _self so the result
                    ' stays in this control.
                    WebBrowser1.Document.GetElementById("form_hwcx").SetAttribute("target", "_self")
                    WebBrowser1.Document.Window.ScrollTo(0, 400)
                    WebBrowser1.Document.GetElementById("QueryNO").SetAttribute("value", strCode)
                End If

        End Select

        ' Writing UTF-8 and then navigating to the local file makes this handler run again for
        ' Current.html, with e.Url.IsFile true.
        If blExit Then
            sw = New StreamWriter(strPath, False, System.Text.Encoding.UTF8)
            sw.Write(strHtml)
            sw.Close()
            WebBrowser1.Navigate(strPath)
        End If

    End Sub

    ''' <summary>
    ''' Every link handler sets _CurrentCo before calling Query, since both Query and the later
    ''' DocumentCompleted run read it.
    ''' </summary>
    Private Sub lbCo01_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo01.LinkClicked
        _CurrentCo = EXPRESS_CO.邮政特快专递EMS
        Query()
    End Sub

    Private Sub lbCo02_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo02.LinkClicked
        _CurrentCo = EXPRESS_CO.佳怡物流
        Query()
    End Sub

    Private Sub lbCo03_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo03.LinkClicked
        _CurrentCo = EXPRESS_CO.德邦物流
        Query()
    End Sub

    Private Sub lbCo04_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo04.LinkClicked
        _CurrentCo = EXPRESS_CO.天地华宇
        Query()
    End Sub

    Private Sub lbCo05_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo05.LinkClicked
        _CurrentCo = EXPRESS_CO.新邦物流
        Query()
    End Sub

    Private Sub lbCo06_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo06.LinkClicked
        _CurrentCo = EXPRESS_CO.佳吉快运
        Query()
    End Sub

    Private Sub lbCo07_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo07.LinkClicked
        _CurrentCo = EXPRESS_CO.圆通快递
        Query()
    End Sub

    Private Sub lbCo08_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo08.LinkClicked
        _CurrentCo = EXPRESS_CO.一邦速递
        Query()
    End Sub

    Private Sub lbCo09_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo09.LinkClicked
        _CurrentCo = EXPRESS_CO.星辰急便
        Query()
    End Sub

    Private Sub lbCo10_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo10.LinkClicked
        _CurrentCo = EXPRESS_CO.CCES快递
        Query()
    End Sub

    Private Sub lbCo11_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo11.LinkClicked
        _CurrentCo = EXPRESS_CO.宅急送
        Query()
    End Sub

    Private Sub lbCo12_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo12.LinkClicked
        _CurrentCo = EXPRESS_CO.安捷快递
        Query()
    End Sub

    Private Sub lbCo13_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo13.LinkClicked
        _CurrentCo = EXPRESS_CO.联邦快递
        Query()
    End Sub

    Private Sub lbCo14_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo14.LinkClicked
        _CurrentCo = EXPRESS_CO.中通快递
        Query()
    End Sub

    Private Sub lbCo15_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo15.LinkClicked
        _CurrentCo = EXPRESS_CO.申通快递
        Query()
    End Sub

    Private Sub lbCo16_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo16.LinkClicked
        _CurrentCo = EXPRESS_CO.顺丰快递
        Query()
    End Sub

    Private Sub lbCo17_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo17.LinkClicked
        _CurrentCo = EXPRESS_CO.快捷快递
        Query()
    End Sub

    Private Sub lbCo18_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo18.LinkClicked
        _CurrentCo = EXPRESS_CO.汇通快运
        Query()
    End Sub

    Private Sub lbCo19_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo19.LinkClicked
        _CurrentCo = EXPRESS_CO.韵达快递
        Query()
    End Sub

    Private Sub lbCo20_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo20.LinkClicked
        _CurrentCo = EXPRESS_CO.邮政平邮包裹
        Query()
    End Sub

    Private Sub lbCo21_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo21.LinkClicked
        _CurrentCo = EXPRESS_CO.天天快递
        Query()
    End Sub

    Private Sub lbCo22_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbCo22.LinkClicked
        _CurrentCo = EXPRESS_CO.中铁快递
        Query()
    End Sub
    ''' <summary>
    ''' Re-runs ChkCo on every keystroke, so the visible courier links follow the current length of
    ''' the number.
    ''' </summary>
    Private Sub tbCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCode.TextChanged
        Me.ChkCo()
    End Sub

    ''' <summary>
    ''' LocationChanged is the control's move on the form, not a page navigation.
    ''' </summary>
    Private Sub WebBrowser1_LocationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebBrowser1.LocationChanged

    End Sub

    Private Sub WebBrowser2_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser2.DocumentCompleted
        ' Removes the border from the page body each time a page finishes loading in WebBrowser2.
        Me.WebBrowser2.Document.Body.Style = "border-style:none"
    End Sub

    ''' <summary>
    ''' With no area ID (Nothing, or an empty string, which VB compares as equal to Nothing), it
    ''' loads the four-character top-level IDs. Otherwise it loads IDs two characters longer that
    ''' start with the given ID. Example: "1101" selects six-character IDs whose left four
    ''' characters are 1101.
    ''' </summary>
    Private Sub BindArea(ByVal ComboBoxArea As ComboBox, Optional ByVal strAreaID As String = Nothing)
        Dim strSql As String
        If strAreaID = Nothing Then
            strSql = "select AreaID,Name from Area where len(AreaID)=4"
        Else
            strSql = "select AreaID,Name from Area where len(AreaID)=" & Len(strAreaID) + 2 & " and left(AreaID," & Len(strAreaID) & ")=" & strAreaID
        End If
        Dim db As New SQLHelper
        Try
            Dim dt As DataTable = db.ReturnDataTable(strSql, Nothing, 0, 100, CommandType.Text)
            ComboBoxArea.DisplayMember = "Name"
            ComboBoxArea.ValueMember = "AreaID"
            ComboBoxArea.DataSource = dt
        Catch ex As Exception
            ' On any failure, the courier and area combo boxes and bLook are disabled, which turns
            ' off the search feature while the courier links keep working.
            Me.ComboBoxCo.Enabled = False
            Me.ComboBoxArea1.Enabled = False
            Me.ComboBoxArea2.Enabled = False
            Me.ComboBoxArea3.Enabled = False
            Me.bLook.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Selecting a top-level area refills ComboBoxArea2 with its children; that change then refills
    ''' ComboBoxArea3.
    ''' </summary>
    Private Sub ComboBoxArea1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxArea1.SelectedIndexChanged
        Me.BindArea(Me.ComboBoxArea2, Me.ComboBoxArea1.SelectedValue)
    End Sub

    Private Sub ComboBoxArea2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxArea2.SelectedIndexChanged
        Me.BindArea(Me.ComboBoxArea3, Me.ComboBoxArea2.SelectedValue)
    End Sub

    Private Sub bLook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bLook.Click
        Dim url As String
        ' Item(1) is the Name column of the area query. The search text is the top-level area, the
        ' third-level area (empty when the second level has none), the chosen courier and 电话;
        ' the middle level is left out.
        url = (CType(Me.ComboBoxArea1.Items.Item(Me.ComboBoxArea1.SelectedIndex), System.Data.DataRowView).Item(1)) & " " & Me.ComboBoxArea3.Text & " " & Me.ComboBoxCo.Items.Item(Me.ComboBoxCo.SelectedIndex) & " 电话"
        ' UrlEncode turns the text's GB2312 bytes into percent escapes and spaces into '+', then
        ' the result is appended to the search URL.
        url = HttpUtility.UrlEncode(url, Encoding.GetEncoding("GB2312"))
        url = "http://www.baidu.com/s?wd=" & url
        Me.WebBrowser1.Navigate(url)
    End Sub

    Private Sub lAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lAbout.Click
        ' Opens the about box without blocking, owned by this form.
        AboutBox1.Show(Me)
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' Hides the picture until the next Query counts three or more 8s.
        PictureBox1.Hide()
    End Sub
End Class
