<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ZalvevikMonth1 = New Zalvevik.WinControl.Month.zalvevikMonth
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.cmbBtnType = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.chkMulti = New System.Windows.Forms.CheckBox
        Me.cmbTitleType = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbWeekNum = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkFillDates = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.lblAction = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnDisable = New System.Windows.Forms.Button
        Me.btnImages = New System.Windows.Forms.Button
        Me.btnText = New System.Windows.Forms.Button
        Me.btnColor = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.btnClearApp = New System.Windows.Forms.Button
        Me.lblEditApp = New System.Windows.Forms.Label
        Me.btnAddApp = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optStacked = New System.Windows.Forms.RadioButton
        Me.optSorted = New System.Windows.Forms.RadioButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblFont = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ZalvevikMonth1
        '
        Me.ZalvevikMonth1.AppointmentBackColor = System.Drawing.Color.Linen
        Me.ZalvevikMonth1.BackColor = System.Drawing.Color.LightBlue
        Me.ZalvevikMonth1.ButtonType = Zalvevik.enumArrowType.Solid
        Me.ZalvevikMonth1.DateAlign = System.Drawing.ContentAlignment.TopRight
        Me.ZalvevikMonth1.DateOffset = New System.Drawing.Point(-2, 2)
        Me.ZalvevikMonth1.FillColor = System.Drawing.Color.Brown
        Me.ZalvevikMonth1.HeaderBackColor = System.Drawing.Color.LightBlue
        Me.ZalvevikMonth1.HeaderBackColorTo = System.Drawing.Color.SteelBlue
        Me.ZalvevikMonth1.HeaderFillType = Zalvevik.enumFillType.VerticalMirror
        Me.ZalvevikMonth1.HeaderForeColor = System.Drawing.Color.White
        Me.ZalvevikMonth1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ZalvevikMonth1.Location = New System.Drawing.Point(8, 64)
        Me.ZalvevikMonth1.Name = "ZalvevikMonth1"
        Me.ZalvevikMonth1.SelectedBackColor = System.Drawing.Color.SteelBlue
        Me.ZalvevikMonth1.Size = New System.Drawing.Size(488, 392)
        Me.ZalvevikMonth1.TabIndex = 0
        Me.ZalvevikMonth1.TitleBackColor = System.Drawing.Color.LightBlue
        Me.ZalvevikMonth1.TitleBackColorTo = System.Drawing.Color.SteelBlue
        Me.ZalvevikMonth1.TitleBorder = Zalvevik.enumBorderType.Raised
        Me.ZalvevikMonth1.TitleButtonsBackColor = System.Drawing.Color.SteelBlue
        Me.ZalvevikMonth1.TitleButtonsBackColorTo = System.Drawing.Color.White
        Me.ZalvevikMonth1.TitleButtonsFillType = Zalvevik.enumFillType.Vertical
        Me.ZalvevikMonth1.TitleFillType = Zalvevik.enumFillType.VerticalMirror
        Me.ZalvevikMonth1.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikMonth1.TitleForeColor = System.Drawing.Color.White
        Me.ZalvevikMonth1.TitleType = Zalvevik.WinControl.Month.enumTitleType.Split
        Me.ZalvevikMonth1.WeekendColor = System.Drawing.Color.LightSteelBlue
        Me.ZalvevikMonth1.WeekendDays.Add(System.DayOfWeek.Sunday)
        Me.ZalvevikMonth1.WeekendDays.Add(System.DayOfWeek.Saturday)
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(520, 56)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(312, 360)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.cmbBtnType)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.chkMulti)
        Me.TabPage1.Controls.Add(Me.cmbTitleType)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.cmbWeekNum)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.chkFillDates)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(304, 334)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        '
        'cmbBtnType
        '
        Me.cmbBtnType.Location = New System.Drawing.Point(128, 168)
        Me.cmbBtnType.Name = "cmbBtnType"
        Me.cmbBtnType.Size = New System.Drawing.Size(120, 21)
        Me.cmbBtnType.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(16, 168)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 16)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Button Type :"
        '
        'Label9
        '
        Me.Label9.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label9.Location = New System.Drawing.Point(128, 232)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(168, 56)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "When Multiple Selection is active, hold down the Shift or Ctrl key as you click o" & _
            "n new dates."
        '
        'chkMulti
        '
        Me.chkMulti.Location = New System.Drawing.Point(16, 232)
        Me.chkMulti.Name = "chkMulti"
        Me.chkMulti.Size = New System.Drawing.Size(88, 16)
        Me.chkMulti.TabIndex = 7
        Me.chkMulti.Text = "Multi-Select"
        '
        'cmbTitleType
        '
        Me.cmbTitleType.Location = New System.Drawing.Point(128, 136)
        Me.cmbTitleType.Name = "cmbTitleType"
        Me.cmbTitleType.Size = New System.Drawing.Size(121, 21)
        Me.cmbTitleType.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(16, 136)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 16)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Title Type :"
        '
        'cmbWeekNum
        '
        Me.cmbWeekNum.Location = New System.Drawing.Point(128, 104)
        Me.cmbWeekNum.Name = "cmbWeekNum"
        Me.cmbWeekNum.Size = New System.Drawing.Size(121, 21)
        Me.cmbWeekNum.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 104)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(112, 16)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Week Number Align :"
        '
        'chkFillDates
        '
        Me.chkFillDates.Location = New System.Drawing.Point(16, 200)
        Me.chkFillDates.Name = "chkFillDates"
        Me.chkFillDates.Size = New System.Drawing.Size(96, 16)
        Me.chkFillDates.TabIndex = 2
        Me.chkFillDates.Text = "Fill Dates"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(280, 40)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "The following options highlight some of the major properties that control the app" & _
            "earance of the zalvevikMonth control."
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(144, 16)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Major Properties"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lblAction)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.btnClear)
        Me.TabPage2.Controls.Add(Me.btnDisable)
        Me.TabPage2.Controls.Add(Me.btnImages)
        Me.TabPage2.Controls.Add(Me.btnText)
        Me.TabPage2.Controls.Add(Me.btnColor)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(304, 334)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Day Formats"
        '
        'lblAction
        '
        Me.lblAction.Location = New System.Drawing.Point(16, 208)
        Me.lblAction.Name = "lblAction"
        Me.lblAction.Size = New System.Drawing.Size(272, 48)
        Me.lblAction.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label3.Location = New System.Drawing.Point(16, 264)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(280, 40)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "NOTE: In addition to the above mentioned day format options, the developer can als" & _
            "o control the alignment and positioning of the day format text and images."
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(16, 176)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(272, 24)
        Me.btnClear.TabIndex = 5
        Me.btnClear.Text = "Clear All Day Formats"
        '
        'btnDisable
        '
        Me.btnDisable.Location = New System.Drawing.Point(168, 144)
        Me.btnDisable.Name = "btnDisable"
        Me.btnDisable.Size = New System.Drawing.Size(120, 24)
        Me.btnDisable.TabIndex = 4
        Me.btnDisable.Text = "Disable"
        '
        'btnImages
        '
        Me.btnImages.Location = New System.Drawing.Point(16, 144)
        Me.btnImages.Name = "btnImages"
        Me.btnImages.Size = New System.Drawing.Size(120, 24)
        Me.btnImages.TabIndex = 3
        Me.btnImages.Text = "Images"
        '
        'btnText
        '
        Me.btnText.Location = New System.Drawing.Point(168, 112)
        Me.btnText.Name = "btnText"
        Me.btnText.Size = New System.Drawing.Size(120, 24)
        Me.btnText.TabIndex = 2
        Me.btnText.Text = "Text/Font"
        '
        'btnColor
        '
        Me.btnColor.Location = New System.Drawing.Point(16, 112)
        Me.btnColor.Name = "btnColor"
        Me.btnColor.Size = New System.Drawing.Size(120, 24)
        Me.btnColor.TabIndex = 1
        Me.btnColor.Text = "Colors"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label2.Location = New System.Drawing.Point(16, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(280, 96)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Day Formats are part of a class that allow the developer to change the appearance" & _
            " of one or more dates. Formatting options include background and text colors, im" & _
            "ages, text, font, fill styles, and enabled status. Click on the buttons below to" & _
            " add some day formats to the control."
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.btnClearApp)
        Me.TabPage3.Controls.Add(Me.lblEditApp)
        Me.TabPage3.Controls.Add(Me.btnAddApp)
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(304, 334)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Appointments"
        '
        'btnClearApp
        '
        Me.btnClearApp.Location = New System.Drawing.Point(48, 248)
        Me.btnClearApp.Name = "btnClearApp"
        Me.btnClearApp.Size = New System.Drawing.Size(208, 24)
        Me.btnClearApp.TabIndex = 4
        Me.btnClearApp.Text = "Clear Appointments"
        '
        'lblEditApp
        '
        Me.lblEditApp.Location = New System.Drawing.Point(8, 288)
        Me.lblEditApp.Name = "lblEditApp"
        Me.lblEditApp.Size = New System.Drawing.Size(288, 40)
        Me.lblEditApp.TabIndex = 3
        '
        'btnAddApp
        '
        Me.btnAddApp.Location = New System.Drawing.Point(48, 216)
        Me.btnAddApp.Name = "btnAddApp"
        Me.btnAddApp.Size = New System.Drawing.Size(208, 24)
        Me.btnAddApp.TabIndex = 2
        Me.btnAddApp.Text = "Add Some Appointments"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optStacked)
        Me.GroupBox1.Controls.Add(Me.optSorted)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 144)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(272, 56)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Appointment Format"
        '
        'optStacked
        '
        Me.optStacked.Location = New System.Drawing.Point(176, 24)
        Me.optStacked.Name = "optStacked"
        Me.optStacked.Size = New System.Drawing.Size(64, 16)
        Me.optStacked.TabIndex = 1
        Me.optStacked.Text = "Stacked"
        '
        'optSorted
        '
        Me.optSorted.Checked = True
        Me.optSorted.Location = New System.Drawing.Point(24, 24)
        Me.optSorted.Name = "optSorted"
        Me.optSorted.Size = New System.Drawing.Size(56, 16)
        Me.optSorted.TabIndex = 0
        Me.optSorted.TabStop = True
        Me.optSorted.Text = "Sorted"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label4.Location = New System.Drawing.Point(8, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(288, 128)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "The zalvevikMonth control can also display appointments. Appointments can be displayed" & _
            " in two different ways. A sorted method attempts to draw the appointment in one " & _
            "continuous line and always in the same horizontal position. A stacked method bre" & _
            "aks the appointment up in pieces for each day, and may not necessarily be placed" & _
            " in the same horizontal position."
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.PropertyGrid1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(304, 334)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Properties"
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.CommandsVisibleIfAvailable = True
        Me.PropertyGrid1.HelpVisible = False
        Me.PropertyGrid1.LargeButtons = False
        Me.PropertyGrid1.LineColor = System.Drawing.SystemColors.ScrollBar
        Me.PropertyGrid1.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.Size = New System.Drawing.Size(304, 336)
        Me.PropertyGrid1.TabIndex = 0
        Me.PropertyGrid1.Text = "PropertyGrid1"
        Me.PropertyGrid1.ToolbarVisible = False
        Me.PropertyGrid1.ViewBackColor = System.Drawing.SystemColors.Window
        Me.PropertyGrid1.ViewForeColor = System.Drawing.SystemColors.WindowText
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(744, 432)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(88, 24)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "E&xit"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(832, 40)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "zalvevikMonth is a highly customizable month view component that provides sophisticated" & _
            " visual flexibility and built-in functionality. The control can be configured to" & _
            " support a limitless set of month-view presentations and user interactions. The " & _
            "component provides extensive control over graphical presentation including indep" & _
            "endent colors, text, and graphics for each date."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFont
        '
        Me.lblFont.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFont.Location = New System.Drawing.Point(528, 432)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.Size = New System.Drawing.Size(72, 24)
        Me.lblFont.TabIndex = 4
        Me.lblFont.Text = "lblFont"
        Me.lblFont.Visible = False
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(848, 469)
        Me.Controls.Add(Me.lblFont)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ZalvevikMonth1)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "zalvevikMonth General Demo"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ZalvevikMonth1 As Zalvevik.WinControl.Month.zalvevikMonth
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents PropertyGrid1 As System.Windows.Forms.PropertyGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnColor As System.Windows.Forms.Button
    Friend WithEvents btnText As System.Windows.Forms.Button
    Friend WithEvents btnImages As System.Windows.Forms.Button
    Friend WithEvents btnDisable As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblAction As System.Windows.Forms.Label
    Friend WithEvents lblFont As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optSorted As System.Windows.Forms.RadioButton
    Friend WithEvents optStacked As System.Windows.Forms.RadioButton
    Friend WithEvents btnAddApp As System.Windows.Forms.Button
    Friend WithEvents lblEditApp As System.Windows.Forms.Label
    Friend WithEvents btnClearApp As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkFillDates As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbWeekNum As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbTitleType As System.Windows.Forms.ComboBox
    Friend WithEvents chkMulti As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbBtnType As System.Windows.Forms.ComboBox

End Class
