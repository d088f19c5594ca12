Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents ZalvevikDate1 As Zalvevik.WinControl.Date.zalvevikDate
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PropertyGrid1 As System.Windows.Forms.PropertyGrid
    Friend WithEvents ZalvevikDate2 As Zalvevik.WinControl.Date.zalvevikDate
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnText As System.Windows.Forms.Button
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents ctnClear As System.Windows.Forms.Button
    Friend WithEvents lblFont1 As System.Windows.Forms.Label
    Friend WithEvents lblFont2 As System.Windows.Forms.Label
    Friend WithEvents ZalvevikDate3 As Zalvevik.WinControl.Date.zalvevikDate
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbWeek As System.Windows.Forms.ComboBox
    Friend WithEvents lblRule As System.Windows.Forms.Label
    Friend WithEvents cmbRule As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkWeekLine As System.Windows.Forms.CheckBox
    Friend WithEvents ZalvevikDate4 As Zalvevik.WinControl.Date.zalvevikDate
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents pnlBack As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btBack As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pnlBackTo As System.Windows.Forms.Panel
    Friend WithEvents btBackTo As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents pnlFore As System.Windows.Forms.Panel
    Friend WithEvents btFore As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbFillType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbArrowType As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbButtonStyle As System.Windows.Forms.ComboBox
    Friend WithEvents cmbButtonType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBorderType As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmbScroll As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid
        Me.Label4 = New System.Windows.Forms.Label
        Me.ZalvevikDate1 = New Zalvevik.WinControl.Date.zalvevikDate
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.chkWeekLine = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbRule = New System.Windows.Forms.ComboBox
        Me.lblRule = New System.Windows.Forms.Label
        Me.cmbWeek = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ZalvevikDate3 = New Zalvevik.WinControl.Date.zalvevikDate
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.lblFont2 = New System.Windows.Forms.Label
        Me.lblFont1 = New System.Windows.Forms.Label
        Me.ctnClear = New System.Windows.Forms.Button
        Me.btnFont = New System.Windows.Forms.Button
        Me.btnText = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.ZalvevikDate2 = New Zalvevik.WinControl.Date.zalvevikDate
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.Label17 = New System.Windows.Forms.Label
        Me.cmbScroll = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.cmbButtonType = New System.Windows.Forms.ComboBox
        Me.cmbButtonStyle = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.cmbArrowType = New System.Windows.Forms.ComboBox
        Me.cmbFillType = New System.Windows.Forms.ComboBox
        Me.cmbBorderType = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.btFore = New System.Windows.Forms.Button
        Me.pnlFore = New System.Windows.Forms.Panel
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.btBackTo = New System.Windows.Forms.Button
        Me.pnlBackTo = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.btBack = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.pnlBack = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.ZalvevikDate4 = New Zalvevik.WinControl.Date.zalvevikDate
        Me.Button1 = New System.Windows.Forms.Button
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(640, 32)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "zalvevikDate is a monthly calendar component designed to help track appointments for " & _
            "any given day of the month. Its simple design makes it ideal for screens or forms" & _
            " where real estate may be limited.  "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(16, 72)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(648, 304)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.PropertyGrid1)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.ZalvevikDate1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(640, 278)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General Features"
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.CommandsVisibleIfAvailable = True
        Me.PropertyGrid1.HelpVisible = False
        Me.PropertyGrid1.LargeButtons = False
        Me.PropertyGrid1.LineColor = System.Drawing.SystemColors.ScrollBar
        Me.PropertyGrid1.Location = New System.Drawing.Point(304, 8)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.Size = New System.Drawing.Size(320, 264)
        Me.PropertyGrid1.TabIndex = 9
        Me.PropertyGrid1.Text = "PropertyGrid1"
        Me.PropertyGrid1.ToolbarVisible = False
        Me.PropertyGrid1.ViewBackColor = System.Drawing.SystemColors.Window
        Me.PropertyGrid1.ViewForeColor = System.Drawing.SystemColors.WindowText
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label4.Location = New System.Drawing.Point(16, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(240, 40)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "The zalvevikDate control contains many properties that allow you to control the total " & _
            "appearance of the control"
        '
        'ZalvevikDate1
        '
        Me.ZalvevikDate1.Button.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikDate1.Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikDate1.Button.OverColor = System.Drawing.Color.Empty
        Me.ZalvevikDate1.Button.OverColorTo = System.Drawing.Color.Empty
        Me.ZalvevikDate1.ButtonPosOffset = New System.Drawing.Point(4, 0)
        Me.ZalvevikDate1.ButtonSizeOffset = New System.Drawing.Size(-4, -4)
        Me.ZalvevikDate1.Date = New Date(2004, 11, 17, 0, 0, 0, 0)
        Me.ZalvevikDate1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ZalvevikDate1.Location = New System.Drawing.Point(16, 72)
        Me.ZalvevikDate1.Name = "ZalvevikDate1"
        Me.ZalvevikDate1.ShowDate = New Date(2004, 11, 17, 0, 0, 0, 0)
        Me.ZalvevikDate1.Size = New System.Drawing.Size(256, 184)
        Me.ZalvevikDate1.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.chkWeekLine)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.cmbRule)
        Me.TabPage3.Controls.Add(Me.lblRule)
        Me.TabPage3.Controls.Add(Me.cmbWeek)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.ZalvevikDate3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(640, 278)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Week Numbers"
        '
        'chkWeekLine
        '
        Me.chkWeekLine.Checked = True
        Me.chkWeekLine.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWeekLine.Location = New System.Drawing.Point(320, 112)
        Me.chkWeekLine.Name = "chkWeekLine"
        Me.chkWeekLine.Size = New System.Drawing.Size(128, 16)
        Me.chkWeekLine.TabIndex = 6
        Me.chkWeekLine.Text = "Week Line"
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label5.Location = New System.Drawing.Point(16, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(280, 40)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "The zalvevikDate control is also able to display week numbers. The control contains a " & _
            "variety of different ways to determine the first week of the year."
        '
        'cmbRule
        '
        Me.cmbRule.Location = New System.Drawing.Point(408, 80)
        Me.cmbRule.Name = "cmbRule"
        Me.cmbRule.Size = New System.Drawing.Size(136, 21)
        Me.cmbRule.TabIndex = 4
        Me.cmbRule.Text = "First Week"
        '
        'lblRule
        '
        Me.lblRule.Location = New System.Drawing.Point(320, 80)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(80, 16)
        Me.lblRule.TabIndex = 3
        Me.lblRule.Text = "Week Rule :"
        '
        'cmbWeek
        '
        Me.cmbWeek.Location = New System.Drawing.Point(408, 48)
        Me.cmbWeek.Name = "cmbWeek"
        Me.cmbWeek.Size = New System.Drawing.Size(136, 21)
        Me.cmbWeek.TabIndex = 2
        Me.cmbWeek.Text = "Left"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(320, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Week Numbers :"
        '
        'ZalvevikDate3
        '
        Me.ZalvevikDate3.Button.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikDate3.Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikDate3.Button.OverColor = System.Drawing.Color.Empty
        Me.ZalvevikDate3.Button.OverColorTo = System.Drawing.Color.Empty
        Me.ZalvevikDate3.ButtonPosOffset = New System.Drawing.Point(4, 0)
        Me.ZalvevikDate3.ButtonSizeOffset = New System.Drawing.Size(-4, -4)
        Me.ZalvevikDate3.Date = New Date(2004, 11, 17, 0, 0, 0, 0)
        Me.ZalvevikDate3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ZalvevikDate3.Location = New System.Drawing.Point(16, 72)
        Me.ZalvevikDate3.Name = "ZalvevikDate3"
        Me.ZalvevikDate3.ShowDate = New Date(2004, 11, 17, 0, 0, 0, 0)
        Me.ZalvevikDate3.Size = New System.Drawing.Size(256, 184)
        Me.ZalvevikDate3.TabIndex = 0
        Me.ZalvevikDate3.WeekLine = True
        Me.ZalvevikDate3.WeekNumbers = Zalvevik.WinControl.Date.enumWeekNumbersPosition.Left
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lblFont2)
        Me.TabPage2.Controls.Add(Me.lblFont1)
        Me.TabPage2.Controls.Add(Me.ctnClear)
        Me.TabPage2.Controls.Add(Me.btnFont)
        Me.TabPage2.Controls.Add(Me.btnText)
        Me.TabPage2.Controls.Add(Me.btnBack)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.ZalvevikDate2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(640, 278)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Day Formatting"
        '
        'lblFont2
        '
        Me.lblFont2.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFont2.Location = New System.Drawing.Point(424, 240)
        Me.lblFont2.Name = "lblFont2"
        Me.lblFont2.Size = New System.Drawing.Size(64, 24)
        Me.lblFont2.TabIndex = 8
        Me.lblFont2.Text = "Font2"
        Me.lblFont2.Visible = False
        '
        'lblFont1
        '
        Me.lblFont1.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFont1.Location = New System.Drawing.Point(344, 240)
        Me.lblFont1.Name = "lblFont1"
        Me.lblFont1.Size = New System.Drawing.Size(80, 24)
        Me.lblFont1.TabIndex = 7
        Me.lblFont1.Text = "Font1"
        Me.lblFont1.Visible = False
        '
        'ctnClear
        '
        Me.ctnClear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ctnClear.Location = New System.Drawing.Point(344, 208)
        Me.ctnClear.Name = "ctnClear"
        Me.ctnClear.Size = New System.Drawing.Size(248, 24)
        Me.ctnClear.TabIndex = 6
        Me.ctnClear.Text = "Clear all day formats"
        '
        'btnFont
        '
        Me.btnFont.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnFont.Location = New System.Drawing.Point(344, 168)
        Me.btnFont.Name = "btnFont"
        Me.btnFont.Size = New System.Drawing.Size(248, 24)
        Me.btnFont.TabIndex = 4
        Me.btnFont.Text = "Change some fonts"
        '
        'btnText
        '
        Me.btnText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnText.Location = New System.Drawing.Point(344, 128)
        Me.btnText.Name = "btnText"
        Me.btnText.Size = New System.Drawing.Size(248, 24)
        Me.btnText.TabIndex = 3
        Me.btnText.Text = "Change some text colors"
        '
        'btnBack
        '
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBack.Location = New System.Drawing.Point(344, 88)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(248, 24)
        Me.btnBack.TabIndex = 2
        Me.btnBack.Text = "Change some background colors"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label2.Location = New System.Drawing.Point(314, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(318, 40)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "The day formats collection allows the developer to change the appearance of indiv" & _
            "idual dates. In this demo the background and text colors, fill type, and fonts a" & _
            "re being changed."
        '
        'ZalvevikDate2
        '
        Me.ZalvevikDate2.Button.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikDate2.Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikDate2.Button.OverColor = System.Drawing.Color.Empty
        Me.ZalvevikDate2.Button.OverColorTo = System.Drawing.Color.Empty
        Me.ZalvevikDate2.ButtonType = Zalvevik.WinControl.Date.enumButtonType.None
        Me.ZalvevikDate2.Date = New Date(2005, 1, 1, 0, 0, 0, 0)
        Me.ZalvevikDate2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikDate2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ZalvevikDate2.Location = New System.Drawing.Point(16, 16)
        Me.ZalvevikDate2.Name = "ZalvevikDate2"
        Me.ZalvevikDate2.SelectType = Zalvevik.WinControl.Date.enumSelectType.Single
        Me.ZalvevikDate2.ShowDate = New Date(2005, 1, 1, 0, 0, 0, 0)
        Me.ZalvevikDate2.Size = New System.Drawing.Size(288, 240)
        Me.ZalvevikDate2.TabIndex = 0
        Me.ZalvevikDate2.TitleHeightOffset = -14
        Me.ZalvevikDate2.TodayFormat = Zalvevik.enumTitleTextType.Today
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label17)
        Me.TabPage4.Controls.Add(Me.cmbScroll)
        Me.TabPage4.Controls.Add(Me.Label16)
        Me.TabPage4.Controls.Add(Me.cmbButtonType)
        Me.TabPage4.Controls.Add(Me.cmbButtonStyle)
        Me.TabPage4.Controls.Add(Me.Label15)
        Me.TabPage4.Controls.Add(Me.Label14)
        Me.TabPage4.Controls.Add(Me.cmbArrowType)
        Me.TabPage4.Controls.Add(Me.cmbFillType)
        Me.TabPage4.Controls.Add(Me.cmbBorderType)
        Me.TabPage4.Controls.Add(Me.Label13)
        Me.TabPage4.Controls.Add(Me.Label12)
        Me.TabPage4.Controls.Add(Me.btFore)
        Me.TabPage4.Controls.Add(Me.pnlFore)
        Me.TabPage4.Controls.Add(Me.Label11)
        Me.TabPage4.Controls.Add(Me.Label10)
        Me.TabPage4.Controls.Add(Me.btBackTo)
        Me.TabPage4.Controls.Add(Me.pnlBackTo)
        Me.TabPage4.Controls.Add(Me.Label9)
        Me.TabPage4.Controls.Add(Me.btBack)
        Me.TabPage4.Controls.Add(Me.Label8)
        Me.TabPage4.Controls.Add(Me.pnlBack)
        Me.TabPage4.Controls.Add(Me.Label7)
        Me.TabPage4.Controls.Add(Me.Label6)
        Me.TabPage4.Controls.Add(Me.ZalvevikDate4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(640, 278)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = " Navigation"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(408, 208)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(216, 32)
        Me.Label17.TabIndex = 24
        Me.Label17.Text = "The number of months scrolled when a navigation button is clicked on."
        '
        'cmbScroll
        '
        Me.cmbScroll.Location = New System.Drawing.Point(360, 208)
        Me.cmbScroll.Name = "cmbScroll"
        Me.cmbScroll.Size = New System.Drawing.Size(40, 21)
        Me.cmbScroll.TabIndex = 23
        Me.cmbScroll.Text = "1"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(280, 208)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(96, 16)
        Me.Label16.TabIndex = 22
        Me.Label16.Text = "Scroll Change :"
        '
        'cmbButtonType
        '
        Me.cmbButtonType.Location = New System.Drawing.Point(536, 144)
        Me.cmbButtonType.Name = "cmbButtonType"
        Me.cmbButtonType.Size = New System.Drawing.Size(96, 21)
        Me.cmbButtonType.TabIndex = 21
        '
        'cmbButtonStyle
        '
        Me.cmbButtonStyle.Location = New System.Drawing.Point(360, 144)
        Me.cmbButtonStyle.Name = "cmbButtonStyle"
        Me.cmbButtonStyle.Size = New System.Drawing.Size(96, 21)
        Me.cmbButtonStyle.TabIndex = 20
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(464, 144)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(72, 16)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "Button Type :"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(280, 144)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 16)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Button Style :"
        '
        'cmbArrowType
        '
        Me.cmbArrowType.Location = New System.Drawing.Point(360, 176)
        Me.cmbArrowType.Name = "cmbArrowType"
        Me.cmbArrowType.Size = New System.Drawing.Size(96, 21)
        Me.cmbArrowType.TabIndex = 17
        '
        'cmbFillType
        '
        Me.cmbFillType.Location = New System.Drawing.Point(536, 112)
        Me.cmbFillType.Name = "cmbFillType"
        Me.cmbFillType.Size = New System.Drawing.Size(96, 21)
        Me.cmbFillType.TabIndex = 16
        '
        'cmbBorderType
        '
        Me.cmbBorderType.Location = New System.Drawing.Point(360, 112)
        Me.cmbBorderType.Name = "cmbBorderType"
        Me.cmbBorderType.Size = New System.Drawing.Size(96, 21)
        Me.cmbBorderType.TabIndex = 15
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(464, 112)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 16)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "Fill Type :"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(280, 112)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 16)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Border Type :"
        '
        'btFore
        '
        Me.btFore.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFore.Location = New System.Drawing.Point(392, 80)
        Me.btFore.Name = "btFore"
        Me.btFore.Size = New System.Drawing.Size(32, 16)
        Me.btFore.TabIndex = 12
        Me.btFore.Text = "..."
        '
        'pnlFore
        '
        Me.pnlFore.BackColor = System.Drawing.SystemColors.ControlText
        Me.pnlFore.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFore.Location = New System.Drawing.Point(360, 80)
        Me.pnlFore.Name = "pnlFore"
        Me.pnlFore.Size = New System.Drawing.Size(32, 16)
        Me.pnlFore.TabIndex = 11
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(280, 80)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 16)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Fore Color :"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(280, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 16)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Button Properties"
        '
        'btBackTo
        '
        Me.btBackTo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btBackTo.Location = New System.Drawing.Point(576, 48)
        Me.btBackTo.Name = "btBackTo"
        Me.btBackTo.Size = New System.Drawing.Size(32, 16)
        Me.btBackTo.TabIndex = 8
        Me.btBackTo.Text = "..."
        '
        'pnlBackTo
        '
        Me.pnlBackTo.BackColor = System.Drawing.Color.Transparent
        Me.pnlBackTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBackTo.Location = New System.Drawing.Point(552, 48)
        Me.pnlBackTo.Name = "pnlBackTo"
        Me.pnlBackTo.Size = New System.Drawing.Size(32, 16)
        Me.pnlBackTo.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(464, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 16)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Back Color To :"
        '
        'btBack
        '
        Me.btBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btBack.Location = New System.Drawing.Point(392, 48)
        Me.btBack.Name = "btBack"
        Me.btBack.Size = New System.Drawing.Size(32, 16)
        Me.btBack.TabIndex = 5
        Me.btBack.Text = "..."
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(280, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 16)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Back Color :"
        '
        'pnlBack
        '
        Me.pnlBack.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBack.Location = New System.Drawing.Point(360, 48)
        Me.pnlBack.Name = "pnlBack"
        Me.pnlBack.Size = New System.Drawing.Size(32, 16)
        Me.pnlBack.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(280, 176)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 16)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Arrow Type :"
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label6.Location = New System.Drawing.Point(16, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(264, 40)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "The navigation buttons on the zalvevikDate control are also fully customizable. "
        '
        'ZalvevikDate4
        '
        Me.ZalvevikDate4.Button.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikDate4.Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikDate4.Button.OverColor = System.Drawing.Color.Empty
        Me.ZalvevikDate4.Button.OverColorTo = System.Drawing.Color.Empty
        Me.ZalvevikDate4.Date = New Date(2004, 11, 17, 0, 0, 0, 0)
        Me.ZalvevikDate4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ZalvevikDate4.Location = New System.Drawing.Point(16, 72)
        Me.ZalvevikDate4.Name = "ZalvevikDate4"
        Me.ZalvevikDate4.ShowDate = New Date(2004, 11, 17, 0, 0, 0, 0)
        Me.ZalvevikDate4.Size = New System.Drawing.Size(256, 184)
        Me.ZalvevikDate4.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(592, 392)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 24)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "E&xit"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(680, 429)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "zalvevikDate General Demo"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
