<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.tbCode = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbCo01 = New System.Windows.Forms.LinkLabel
        Me.lbCo02 = New System.Windows.Forms.LinkLabel
        Me.lbCo03 = New System.Windows.Forms.LinkLabel
        Me.lbCo04 = New System.Windows.Forms.LinkLabel
        Me.lbCo05 = New System.Windows.Forms.LinkLabel
        Me.lbCo06 = New System.Windows.Forms.LinkLabel
        Me.lbCo07 = New System.Windows.Forms.LinkLabel
        Me.lbCo08 = New System.Windows.Forms.LinkLabel
        Me.lbCo09 = New System.Windows.Forms.LinkLabel
        Me.lbCo10 = New System.Windows.Forms.LinkLabel
        Me.lbCo11 = New System.Windows.Forms.LinkLabel
        Me.lbCo12 = New System.Windows.Forms.LinkLabel
        Me.lbCo13 = New System.Windows.Forms.LinkLabel
        Me.lbCo14 = New System.Windows.Forms.LinkLabel
        Me.lbCo15 = New System.Windows.Forms.LinkLabel
        Me.lbCo16 = New System.Windows.Forms.LinkLabel
        Me.lbCo17 = New System.Windows.Forms.LinkLabel
        Me.lbCo18 = New System.Windows.Forms.LinkLabel
        Me.lbCo19 = New System.Windows.Forms.LinkLabel
        Me.lbCo20 = New System.Windows.Forms.LinkLabel
        Me.lbCo21 = New System.Windows.Forms.LinkLabel
        Me.lbCo22 = New System.Windows.Forms.LinkLabel
        Me.WebBrowser2 = New System.Windows.Forms.WebBrowser
        Me.WebBrowser3 = New System.Windows.Forms.WebBrowser
        Me.ComboBoxCo = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ComboBoxArea1 = New System.Windows.Forms.ComboBox
        Me.ComboBoxArea2 = New System.Windows.Forms.ComboBox
        Me.ComboBoxArea3 = New System.Windows.Forms.ComboBox
        Me.bLook = New System.Windows.Forms.Button
        Me.lAbout = New System.Windows.Forms.Label
        Me.WebBrowser4 = New System.Windows.Forms.WebBrowser
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbCode
        '
        Me.tbCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.tbCode, "tbCode")
        Me.tbCode.Name = "tbCode"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'WebBrowser1
        '
        Me.WebBrowser1.AllowWebBrowserDrop = False
        Me.WebBrowser1.CausesValidation = False
        Me.WebBrowser1.IsWebBrowserContextMenuEnabled = False
        resources.ApplyResources(Me.WebBrowser1, "WebBrowser1")
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.TabStop = False
        Me.WebBrowser1.Url = New System.Uri("", System.UriKind.Relative)
        Me.WebBrowser1.WebBrowserShortcutsEnabled = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'lbCo01
        '
        resources.ApplyResources(Me.lbCo01, "lbCo01")
        Me.lbCo01.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo01.Name = "lbCo01"
        Me.lbCo01.TabStop = True
        '
        'lbCo02
        '
        resources.ApplyResources(Me.lbCo02, "lbCo02")
        Me.lbCo02.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo02.Name = "lbCo02"
        Me.lbCo02.TabStop = True
        '
        'lbCo03
        '
        resources.ApplyResources(Me.lbCo03, "lbCo03")
        Me.lbCo03.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo03.Name = "lbCo03"
        Me.lbCo03.TabStop = True
        '
        'lbCo04
        '
        resources.ApplyResources(Me.lbCo04, "lbCo04")
        Me.lbCo04.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo04.Name = "lbCo04"
        Me.lbCo04.TabStop = True
        '
        'lbCo05
        '
        resources.ApplyResources(Me.lbCo05, "lbCo05")
        Me.lbCo05.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo05.Name = "lbCo05"
        Me.lbCo05.TabStop = True
        '
        'lbCo06
        '
        resources.ApplyResources(Me.lbCo06, "lbCo06")
        Me.lbCo06.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo06.Name = "lbCo06"
        Me.lbCo06.TabStop = True
        '
        'lbCo07
        '
        resources.ApplyResources(Me.lbCo07, "lbCo07")
        Me.lbCo07.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo07.Name = "lbCo07"
        Me.lbCo07.TabStop = True
        '
        'lbCo08
        '
        resources.ApplyResources(Me.lbCo08, "lbCo08")
        Me.lbCo08.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo08.Name = "lbCo08"
        Me.lbCo08.TabStop = True
        '
        'lbCo09
        '
        resources.ApplyResources(Me.lbCo09, "lbCo09")
        Me.lbCo09.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo09.Name = "lbCo09"
        Me.lbCo09.TabStop = True
        '
        'lbCo10
        '
        resources.ApplyResources(Me.lbCo10, "lbCo10")
        Me.lbCo10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo10.Name = "lbCo10"
        Me.lbCo10.TabStop = True
        '
        'lbCo11
        '
        resources.ApplyResources(Me.lbCo11, "lbCo11")
        Me.lbCo11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo11.Name = "lbCo11"
        Me.lbCo11.TabStop = True
        '
        'lbCo12
        '
        resources.ApplyResources(Me.lbCo12, "lbCo12")
        Me.lbCo12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo12.Name = "lbCo12"
        Me.lbCo12.TabStop = True
        '
        'lbCo13
        '
        resources.ApplyResources(Me.lbCo13, "lbCo13")
        Me.lbCo13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo13.Name = "lbCo13"
        Me.lbCo13.TabStop = True
        '
        'lbCo14
        '
        resources.ApplyResources(Me.lbCo14, "lbCo14")
        Me.lbCo14.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo14.Name = "lbCo14"
        Me.lbCo14.TabStop = True
        '
        'lbCo15
        '
        resources.ApplyResources(Me.lbCo15, "lbCo15")
        Me.lbCo15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo15.Name = "lbCo15"
        Me.lbCo15.TabStop = True
        '
        'lbCo16
        '
        resources.ApplyResources(Me.lbCo16, "lbCo16")
        Me.lbCo16.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo16.Name = "lbCo16"
        Me.lbCo16.TabStop = True
        '
        'lbCo17
        '
        resources.ApplyResources(Me.lbCo17, "lbCo17")
        Me.lbCo17.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo17.Name = "lbCo17"
        Me.lbCo17.TabStop = True
        '
        'lbCo18
        '
        resources.ApplyResources(Me.lbCo18, "lbCo18")
        Me.lbCo18.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo18.Name = "lbCo18"
        Me.lbCo18.TabStop = True
        '
        'lbCo19
        '
        resources.ApplyResources(Me.lbCo19, "lbCo19")
        Me.lbCo19.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo19.Name = "lbCo19"
        Me.lbCo19.TabStop = True
        '
        'lbCo20
        '
        resources.ApplyResources(Me.lbCo20, "lbCo20")
        Me.lbCo20.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo20.Name = "lbCo20"
        Me.lbCo20.TabStop = True
        '
        'lbCo21
        '
        resources.ApplyResources(Me.lbCo21, "lbCo21")
        Me.lbCo21.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo21.Name = "lbCo21"
        Me.lbCo21.TabStop = True
        '
        'lbCo22
        '
        resources.ApplyResources(Me.lbCo22, "lbCo22")
        Me.lbCo22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbCo22.Name = "lbCo22"
        Me.lbCo22.TabStop = True
        '
        'WebBrowser2
        '
        Me.WebBrowser2.AllowWebBrowserDrop = False
        Me.WebBrowser2.CausesValidation = False
        Me.WebBrowser2.IsWebBrowserContextMenuEnabled = False
        resources.ApplyResources(Me.WebBrowser2, "WebBrowser2")
        Me.WebBrowser2.Name = "WebBrowser2"
        Me.WebBrowser2.ScrollBarsEnabled = False
        Me.WebBrowser2.TabStop = False
        Me.WebBrowser2.Url = New System.Uri("", System.UriKind.Relative)
        Me.WebBrowser2.WebBrowserShortcutsEnabled = False
        '
        'WebBrowser3
        '
        Me.WebBrowser3.AllowWebBrowserDrop = False
        Me.WebBrowser3.CausesValidation = False
        Me.WebBrowser3.IsWebBrowserContextMenuEnabled = False
        resources.ApplyResources(Me.WebBrowser3, "WebBrowser3")
        Me.WebBrowser3.Name = "WebBrowser3"
        Me.WebBrowser3.ScrollBarsEnabled = False
        Me.WebBrowser3.TabStop = False
        Me.WebBrowser3.Url = New System.Uri("", System.UriKind.Relative)
        Me.WebBrowser3.WebBrowserShortcutsEnabled = False
        '
        'ComboBoxCo
        '
        Me.ComboBoxCo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCo.FormattingEnabled = True
        Me.ComboBoxCo.Items.AddRange(New Object() {resources.GetString("ComboBoxCo.Items"), resources.GetString("ComboBoxCo.Items1"), resources.GetString("ComboBoxCo.Items2"), resources.GetString("ComboBoxCo.Items3"), resources.GetString("ComboBoxCo.Items4"), resources.GetString("ComboBoxCo.Items5"), resources.GetString("ComboBoxCo.Items6"), resources.GetString("ComboBoxCo.Items7"), resources.GetString("ComboBoxCo.Items8"), resources.GetString("ComboBoxCo.Items9"), resources.GetString("ComboBoxCo.Items10"), resources.GetString("ComboBoxCo.Items11"), resources.GetString("ComboBoxCo.Items12"), resources.GetString("ComboBoxCo.Items13"), resources.GetString("ComboBoxCo.Items14"), resources.GetString("ComboBoxCo.Items15"), resources.GetString("ComboBoxCo.Items16"), resources.GetString("ComboBoxCo.Items17"), resources.GetString("ComboBoxCo.Items18"), resources.GetString("ComboBoxCo.Items19"), resources.GetString("ComboBoxCo.Items20")})
        resources.ApplyResources(Me.ComboBoxCo, "ComboBoxCo")
        Me.ComboBoxCo.Name = "ComboBoxCo"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'ComboBoxArea1
        '
        Me.ComboBoxArea1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxArea1.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBoxArea1, "ComboBoxArea1")
        Me.ComboBoxArea1.Name = "ComboBoxArea1"
        '
        'ComboBoxArea2
        '
        Me.ComboBoxArea2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxArea2.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBoxArea2, "ComboBoxArea2")
        Me.ComboBoxArea2.Name = "ComboBoxArea2"
        '
        'ComboBoxArea3
        '
        Me.ComboBoxArea3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxArea3.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBoxArea3, "ComboBoxArea3")
        Me.ComboBoxArea3.Name = "ComboBoxArea3"
        '
        'bLook
        '
        resources.ApplyResources(Me.bLook, "bLook")
        Me.bLook.Name = "bLook"
        Me.bLook.UseVisualStyleBackColor = True
        '
        'lAbout
        '
        resources.ApplyResources(Me.lAbout, "lAbout")
        Me.lAbout.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lAbout.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lAbout.Name = "lAbout"
        '
        'WebBrowser4
        '
        Me.WebBrowser4.AllowWebBrowserDrop = False
        Me.WebBrowser4.CausesValidation = False
        Me.WebBrowser4.IsWebBrowserContextMenuEnabled = False
        resources.ApplyResources(Me.WebBrowser4, "WebBrowser4")
        Me.WebBrowser4.Name = "WebBrowser4"
        Me.WebBrowser4.ScrollBarsEnabled = False
        Me.WebBrowser4.TabStop = False
        Me.WebBrowser4.Url = New System.Uri("", System.UriKind.Relative)
        Me.WebBrowser4.WebBrowserShortcutsEnabled = False
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.WebBrowser4)
        Me.Controls.Add(Me.lAbout)
        Me.Controls.Add(Me.bLook)
        Me.Controls.Add(Me.ComboBoxArea3)
        Me.Controls.Add(Me.ComboBoxArea2)
        Me.Controls.Add(Me.ComboBoxArea1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboBoxCo)
        Me.Controls.Add(Me.WebBrowser3)
        Me.Controls.Add(Me.WebBrowser2)
        Me.Controls.Add(Me.lbCo01)
        Me.Controls.Add(Me.lbCo02)
        Me.Controls.Add(Me.lbCo03)
        Me.Controls.Add(Me.lbCo04)
        Me.Controls.Add(Me.lbCo05)
        Me.Controls.Add(Me.lbCo06)
        Me.Controls.Add(Me.lbCo07)
        Me.Controls.Add(Me.lbCo08)
        Me.Controls.Add(Me.lbCo09)
        Me.Controls.Add(Me.lbCo10)
        Me.Controls.Add(Me.lbCo11)
        Me.Controls.Add(Me.lbCo12)
        Me.Controls.Add(Me.lbCo13)
        Me.Controls.Add(Me.lbCo14)
        Me.Controls.Add(Me.lbCo15)
        Me.Controls.Add(Me.lbCo16)
        Me.Controls.Add(Me.lbCo17)
        Me.Controls.Add(Me.lbCo18)
        Me.Controls.Add(Me.lbCo19)
        Me.Controls.Add(Me.lbCo20)
        Me.Controls.Add(Me.lbCo21)
        Me.Controls.Add(Me.lbCo22)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbCode)
        Me.Name = "frmMain"
        Me.Opacity = 0.95
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbCode As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbCo01 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo02 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo03 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo04 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo05 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo06 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo07 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo08 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo09 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo10 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo11 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo12 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo13 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo14 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo15 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo16 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo17 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo18 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo19 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo20 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo21 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbCo22 As System.Windows.Forms.LinkLabel
    Friend WithEvents WebBrowser2 As System.Windows.Forms.WebBrowser
    Friend WithEvents WebBrowser3 As System.Windows.Forms.WebBrowser
    Friend WithEvents ComboBoxCo As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxArea1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxArea2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxArea3 As System.Windows.Forms.ComboBox
    Friend WithEvents bLook As System.Windows.Forms.Button
    Friend WithEvents lAbout As System.Windows.Forms.Label
    Friend WithEvents WebBrowser4 As System.Windows.Forms.WebBrowser
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox


End Class
