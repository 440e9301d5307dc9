Imports ExpressQuery

Public Class frmMainTests

    <Fact>
    Public Sub WindowStarts()
        Using f As frmMain = Start()
            ' The title joins the product name and the version of the built assembly, so a new
            ' version number breaks this test and the about box test.
            Assert.Equal("ExpressQuery 版本 1.0.0.0", f.Text)
            Assert.Equal(0, f.ComboBoxCo.SelectedIndex)
            Assert.False(f.PictureBox1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub NumberLengthShowsItsCouriersInOneRow()
        Using f As frmMain = Start()
            ' The spaces are trimmed as the text is set, and the 13-digit number 1234567890123
            ' must show exactly lbCo01, lbCo18, lbCo19 and lbCo20.
            f.tbCode.Text = " 1234567890123 "
            Assert.Equal("1234567890123", f.tbCode.Text)
            Dim shown As LinkLabel() = f.Controls.OfType(Of LinkLabel)().Where(Function(l) l.Visible).OrderBy(Function(l) l.Left).ToArray()
            Assert.Equal(New String() {"lbCo01", "lbCo18", "lbCo19", "lbCo20"}, shown.Select(Function(l) l.Name))
            ' The shown links share one top and sit 10 pixels apart from left to right: each Left
            ' is the previous link's Right plus 10.
            For i As Integer = 1 To 3
                Assert.Equal(shown(0).Top, shown(i).Top)
                Assert.Equal(shown(i - 1).Right + 10, shown(i).Left)
            Next
            ' A seven-digit number shows no link at all.
            f.tbCode.Text = "1234567"
            Assert.Empty(f.Controls.OfType(Of LinkLabel)().Where(Function(l) l.Visible))
        End Using
    End Sub

    <Fact>
    Public Sub ThreeEightsShowTheWarningPictureAndAClickHidesIt()
        Using f As frmMain = Start()
            ' A number holding 888 shows the warning picture when a courier link is clicked, and a
            ' click on the picture hides it again.
            f.tbCode.Text = "1288812345678"
            Click(f.lbCo01)
            Assert.True(f.PictureBox1.Visible)
            Click(f.PictureBox1)
            Assert.False(f.PictureBox1.Visible)
            Click(f.lbCo01)
            ' Without 888 in the number, a click must not bring the picture back.
            f.tbCode.Text = "1288012345670"
            Click(f.lbCo01)
            Assert.False(f.PictureBox1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub AboutOpensTheAboutBox()
        Using f As frmMain = Start()
            Click(f.lAbout)
            ' Single fails if the about box is not open, or is open more than once.
            Dim about As AboutBox1 = Application.OpenForms.OfType(Of AboutBox1)().Single()
            Assert.True(about.Visible)
            Assert.Equal("版本 1.0.0.0", about.LabelVersion.Text)
            about.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AreaListsFollowTheChosenProvince()
        Using f As frmMain = Start()
            Assert.Equal("北京", f.ComboBoxArea1.Text)
            Assert.Equal(New String() {"北京市", "北京郊县"}, Names(f.ComboBoxArea2))
            Assert.Equal(New String() {"东城区", "朝阳区", "海淀区"}, Names(f.ComboBoxArea3))
            ' Picking province index 2 must refill both lower lists from that province's first
            ' city.
            f.ComboBoxArea1.SelectedIndex = 2
            Assert.Equal(New String() {"杭州市", "宁波市"}, Names(f.ComboBoxArea2))
            Assert.Equal(New String() {"西湖区", "滨江区"}, Names(f.ComboBoxArea3))
        End Using
    End Sub

    <Fact>
    Public Sub UnreadableAreasDisableThePhoneLookupOnly()
        ' The program's own config then points at a port where no database answers.
        Dim config As String = GetType(frmMain).Assembly.Location & ".config"
        Dim reachable As String = File.ReadAllText(config)
        ' Port 1 is set by plain text replacement, so the config must hold Port=3306 exactly. The
        ' Finally puts the file back even when an assertion fails.
        File.WriteAllText(config, reachable.Replace("Port=3306", "Port=1"))
        Try
            Using f As frmMain = Start()
                ' The Or is False only when all five controls are disabled.
                Assert.False(f.ComboBoxCo.Enabled Or f.ComboBoxArea1.Enabled Or f.ComboBoxArea2.Enabled Or f.ComboBoxArea3.Enabled Or f.bLook.Enabled)
                f.tbCode.Text = "123456789"
                ' The courier links do not depend on the database: a nine-digit number still shows
                ' lbCo06.
                Assert.True(f.lbCo06.Visible)
            End Using
        Finally
            File.WriteAllText(config, reachable)
        End Try
    End Sub

    <Fact>
    Public Sub AdPaneLoadsWithoutBorder()
        Using f As frmMain = Start()
            Assert.Contains("AD1", f.WebBrowser2.Document.Body.InnerHtml)
            ' The ad page's body must carry exactly border-style:none, with no spaces.
            Assert.Equal("border-style:none", f.WebBrowser2.Document.Body.Style)
        End Using
    End Sub

    <Fact>
    Public Sub LookSearchesThePhoneInGB2312()
        Using f As frmMain = Start()
            f.bLook.PerformClick()
            Wait(Function() f.WebBrowser1.Document IsNot Nothing AndAlso f.WebBrowser1.Url.Host = "www.baidu.com")
            ' 北京 东城区 邮政特快专递EMS 电话 in GB2312
            Assert.StartsWith("?wd=%b1%b1%be%a9+%b6%ab%b3%c7%c7%f8+%d3%ca%d5%fe%cc%d8%bf%ec%d7%a8%b5%ddEMS+%b5%e7%bb%b0", f.WebBrowser1.Url.Query, StringComparison.OrdinalIgnoreCase)
            Assert.Contains("010-65120000", f.WebBrowser1.Document.Body.InnerHtml)
            ' 广东 / 东莞市 has no third level: the search leaves it out.
            f.ComboBoxArea1.SelectedIndex = 3
            f.ComboBoxArea2.SelectedIndex = 2
            Assert.Empty(f.ComboBoxArea3.Items)
            f.bLook.PerformClick()
            Wait(Function() f.WebBrowser1.Url.Query.StartsWith("?wd=%b9%e3%b6%ab", StringComparison.OrdinalIgnoreCase))
            ' The words are the first and third levels, the courier and 电话, as in the first
            ' search. An empty third level therefore leaves an empty word, and two plus signs,
            ' between 广东 and 邮政.
            Assert.StartsWith("?wd=%b9%e3%b6%ab++%d3%ca%d5%fe", f.WebBrowser1.Url.Query, StringComparison.OrdinalIgnoreCase)
        End Using
    End Sub
End Class
