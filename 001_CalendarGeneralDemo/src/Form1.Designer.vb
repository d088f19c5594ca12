Partial Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

    Friend WithEvents ZalvevikCalendar1 As Zalvevik.WinControl.Calendar.zalvevikCalendar
	Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
	Friend WithEvents PropertyGrid1 As System.Windows.Forms.PropertyGrid
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents optMonthly As System.Windows.Forms.RadioButton
	Friend WithEvents optWeekly As System.Windows.Forms.RadioButton
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents btnColor As System.Windows.Forms.Button
	Friend WithEvents btnClearFormats As System.Windows.Forms.Button
	Friend WithEvents btnImages As System.Windows.Forms.Button
	Friend WithEvents btnText As System.Windows.Forms.Button
	Friend WithEvents lblFont As System.Windows.Forms.Label
	Friend WithEvents btnDisable As System.Windows.Forms.Button
	Friend WithEvents lblAction As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents chkTips As System.Windows.Forms.CheckBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents cmbTipsType As System.Windows.Forms.ComboBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents btnAddApp As System.Windows.Forms.Button
	Friend WithEvents btnClearApp As System.Windows.Forms.Button
	Friend WithEvents optSorted As System.Windows.Forms.RadioButton
	Friend WithEvents optStacked As System.Windows.Forms.RadioButton
	Friend WithEvents lblEditApp As System.Windows.Forms.Label

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	Private Sub InitializeComponent()
		Me.ZalvevikCalendar1 = New Zalvevik.WinControl.Calendar.zalvevikCalendar()
		Me.TabControl1 = New System.Windows.Forms.TabControl()
		Me.TabPage1 = New System.Windows.Forms.TabPage()
		Me.cmbTipsType = New System.Windows.Forms.ComboBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.chkTips = New System.Windows.Forms.CheckBox()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.optWeekly = New System.Windows.Forms.RadioButton()
		Me.optMonthly = New System.Windows.Forms.RadioButton()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.TabPage2 = New System.Windows.Forms.TabPage()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.lblAction = New System.Windows.Forms.Label()
		Me.btnClearFormats = New System.Windows.Forms.Button()
		Me.btnDisable = New System.Windows.Forms.Button()
		Me.btnImages = New System.Windows.Forms.Button()
		Me.btnText = New System.Windows.Forms.Button()
		Me.btnColor = New System.Windows.Forms.Button()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.TabPage3 = New System.Windows.Forms.TabPage()
		Me.lblEditApp = New System.Windows.Forms.Label()
		Me.btnClearApp = New System.Windows.Forms.Button()
		Me.btnAddApp = New System.Windows.Forms.Button()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.optStacked = New System.Windows.Forms.RadioButton()
		Me.optSorted = New System.Windows.Forms.RadioButton()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.TabPage4 = New System.Windows.Forms.TabPage()
		Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid()
		Me.Button1 = New System.Windows.Forms.Button()
		Me.lblFont = New System.Windows.Forms.Label()
		Me.TabControl1.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.TabPage2.SuspendLayout()
		Me.TabPage3.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.TabPage4.SuspendLayout()
		Me.SuspendLayout()
		'
		'ZalvevikCalendar1
		'
		Me.ZalvevikCalendar1.AppointmentBackColor = System.Drawing.Color.LightBlue
		Me.ZalvevikCalendar1.DisabledColor = System.Drawing.Color.Gray
		Me.ZalvevikCalendar1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
		Me.ZalvevikCalendar1.ImageOffset = New System.Drawing.Point(2, 2)
		Me.ZalvevikCalendar1.Location = New System.Drawing.Point(16, 24)
		Me.ZalvevikCalendar1.Name = "ZalvevikCalendar1"
		Me.ZalvevikCalendar1.SelectedOffset = 2
		Me.ZalvevikCalendar1.Size = New System.Drawing.Size(432, 440)
		Me.ZalvevikCalendar1.TabIndex = 0
		Me.ZalvevikCalendar1.TipsDisplay = True
		Me.ZalvevikCalendar1.VertScrollValue = New Date(2004, 12, 20, 0, 0, 0, 0)
		'
		'TabControl1
		'
		Me.TabControl1.Controls.Add(Me.TabPage1)
		Me.TabControl1.Controls.Add(Me.TabPage2)
		Me.TabControl1.Controls.Add(Me.TabPage3)
		Me.TabControl1.Controls.Add(Me.TabPage4)
		Me.TabControl1.Location = New System.Drawing.Point(472, 24)
		Me.TabControl1.Name = "TabControl1"
		Me.TabControl1.SelectedIndex = 0
		Me.TabControl1.Size = New System.Drawing.Size(296, 400)
		Me.TabControl1.TabIndex = 1
		'
		'TabPage1
		'
		Me.TabPage1.Controls.Add(Me.cmbTipsType)
		Me.TabPage1.Controls.Add(Me.Label5)
		Me.TabPage1.Controls.Add(Me.Label4)
		Me.TabPage1.Controls.Add(Me.chkTips)
		Me.TabPage1.Controls.Add(Me.GroupBox1)
		Me.TabPage1.Controls.Add(Me.Label1)
		Me.TabPage1.Location = New System.Drawing.Point(4, 22)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Size = New System.Drawing.Size(288, 374)
		Me.TabPage1.TabIndex = 0
		Me.TabPage1.Text = "General"
		'
		'cmbTipsType
		'
		Me.cmbTipsType.Location = New System.Drawing.Point(176, 264)
		Me.cmbTipsType.Name = "cmbTipsType"
		Me.cmbTipsType.Size = New System.Drawing.Size(96, 21)
		Me.cmbTipsType.TabIndex = 5
		Me.cmbTipsType.Text = "ComboBox1"
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(112, 264)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(64, 16)
		Me.Label5.TabIndex = 4
		Me.Label5.Text = "Tips Type :"
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(16, 296)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(256, 48)
		Me.Label4.TabIndex = 3
		Me.Label4.Text = "TOOL TIPS : The calendar can also be set to display tool tips as we move the thum" & _
		"b on the scroll bar. Move the thumb to view the tool tips."
		'
		'chkTips
		'
		Me.chkTips.Checked = True
		Me.chkTips.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkTips.Location = New System.Drawing.Point(24, 264)
		Me.chkTips.Name = "chkTips"
		Me.chkTips.Size = New System.Drawing.Size(72, 16)
		Me.chkTips.TabIndex = 2
		Me.chkTips.Text = "Tool Tips"
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.optWeekly)
		Me.GroupBox1.Controls.Add(Me.optMonthly)
		Me.GroupBox1.Location = New System.Drawing.Point(16, 192)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(256, 56)
		Me.GroupBox1.TabIndex = 1
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "View Type"
		'
		'optWeekly
		'
		Me.optWeekly.Location = New System.Drawing.Point(160, 24)
		Me.optWeekly.Name = "optWeekly"
		Me.optWeekly.Size = New System.Drawing.Size(64, 16)
		Me.optWeekly.TabIndex = 1
		Me.optWeekly.Text = "Weekly"
		'
		'optMonthly
		'
		Me.optMonthly.Checked = True
		Me.optMonthly.Location = New System.Drawing.Point(16, 24)
		Me.optMonthly.Name = "optMonthly"
		Me.optMonthly.Size = New System.Drawing.Size(72, 16)
		Me.optMonthly.TabIndex = 0
		Me.optMonthly.TabStop = True
		Me.optMonthly.Text = "Monthly"
		'
		'Label1
		'
		Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.Highlight
		Me.Label1.Location = New System.Drawing.Point(8, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(272, 176)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "The zalvevikCalendar is a scrolling ""virtual"" calendar component that presents an enha" & _
		"nced calendar with a uniquely interactive interface. Unlike many other calendar " & _
		"controls that just display a single month at a time, zalvevikCalendar displays to the" & _
		" user a defined range of dates. It is also capable of displaying dates in a mont" & _
		"h or week view. zalvevikCalendar offers the developer extensive control over calendar" & _
		" presentations including user definable start and end dates. "
		'
		'TabPage2
		'
		Me.TabPage2.Controls.Add(Me.Label3)
		Me.TabPage2.Controls.Add(Me.lblAction)
		Me.TabPage2.Controls.Add(Me.btnClearFormats)
		Me.TabPage2.Controls.Add(Me.btnDisable)
		Me.TabPage2.Controls.Add(Me.btnImages)
		Me.TabPage2.Controls.Add(Me.btnText)
		Me.TabPage2.Controls.Add(Me.btnColor)
		Me.TabPage2.Controls.Add(Me.Label2)
		Me.TabPage2.Location = New System.Drawing.Point(4, 22)
		Me.TabPage2.Name = "TabPage2"
		Me.TabPage2.Size = New System.Drawing.Size(288, 374)
		Me.TabPage2.TabIndex = 1
		Me.TabPage2.Text = "Day Formats"
		'
		'Label3
		'
		Me.Label3.ForeColor = System.Drawing.SystemColors.Highlight
		Me.Label3.Location = New System.Drawing.Point(16, 320)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(256, 40)
		Me.Label3.TabIndex = 7
		Me.Label3.Text = "In addition to the day formats items, additional properties allow you to control " & _
		"the alignment and positioning of the day format text and images."
		'
		'lblAction
		'
		Me.lblAction.Location = New System.Drawing.Point(16, 248)
		Me.lblAction.Name = "lblAction"
		Me.lblAction.Size = New System.Drawing.Size(256, 56)
		Me.lblAction.TabIndex = 6
		'
		'btnClearFormats
		'
		Me.btnClearFormats.Location = New System.Drawing.Point(24, 208)
		Me.btnClearFormats.Name = "btnClearFormats"
		Me.btnClearFormats.Size = New System.Drawing.Size(240, 24)
		Me.btnClearFormats.TabIndex = 5
		Me.btnClearFormats.Text = "Clear All Day Formats"
		'
		'btnDisable
		'
		Me.btnDisable.Location = New System.Drawing.Point(160, 168)
		Me.btnDisable.Name = "btnDisable"
		Me.btnDisable.Size = New System.Drawing.Size(104, 24)
		Me.btnDisable.TabIndex = 4
		Me.btnDisable.Text = "Disable"
		'
		'btnImages
		'
		Me.btnImages.Location = New System.Drawing.Point(24, 168)
		Me.btnImages.Name = "btnImages"
		Me.btnImages.Size = New System.Drawing.Size(104, 24)
		Me.btnImages.TabIndex = 3
		Me.btnImages.Text = "Images"
		'
		'btnText
		'
		Me.btnText.Location = New System.Drawing.Point(160, 128)
		Me.btnText.Name = "btnText"
		Me.btnText.Size = New System.Drawing.Size(104, 24)
		Me.btnText.TabIndex = 2
		Me.btnText.Text = "Text/Font"
		'
		'btnColor
		'
		Me.btnColor.Location = New System.Drawing.Point(24, 128)
		Me.btnColor.Name = "btnColor"
		Me.btnColor.Size = New System.Drawing.Size(104, 24)
		Me.btnColor.TabIndex = 1
		Me.btnColor.Text = "Colors"
		'
		'Label2
		'
		Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.Highlight
		Me.Label2.Location = New System.Drawing.Point(8, 8)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(272, 104)
		Me.Label2.TabIndex = 0
		Me.Label2.Text = "Day Formats are part of a class that allow us to change the appearance of one or " & _
		"more dates. These changes include background and text colors, images, text, font" & _
		", fill styles, and even the enabled status. Click on the buttons below to add s" & _
		"ome day formats to the control."
		'
		'TabPage3
		'
		Me.TabPage3.Controls.Add(Me.lblEditApp)
		Me.TabPage3.Controls.Add(Me.btnClearApp)
		Me.TabPage3.Controls.Add(Me.btnAddApp)
		Me.TabPage3.Controls.Add(Me.GroupBox2)
		Me.TabPage3.Controls.Add(Me.Label6)
		Me.TabPage3.Location = New System.Drawing.Point(4, 22)
		Me.TabPage3.Name = "TabPage3"
		Me.TabPage3.Size = New System.Drawing.Size(288, 374)
		Me.TabPage3.TabIndex = 2
		Me.TabPage3.Text = "Appointments"
		'
		'lblEditApp
		'
		Me.lblEditApp.Location = New System.Drawing.Point(16, 312)
		Me.lblEditApp.Name = "lblEditApp"
		Me.lblEditApp.Size = New System.Drawing.Size(256, 48)
		Me.lblEditApp.TabIndex = 4
		'
		'btnClearApp
		'
		Me.btnClearApp.Location = New System.Drawing.Point(72, 272)
		Me.btnClearApp.Name = "btnClearApp"
		Me.btnClearApp.Size = New System.Drawing.Size(160, 24)
		Me.btnClearApp.TabIndex = 3
		Me.btnClearApp.Text = "Clear Appointments"
		'
		'btnAddApp
		'
		Me.btnAddApp.Location = New System.Drawing.Point(72, 232)
		Me.btnAddApp.Name = "btnAddApp"
		Me.btnAddApp.Size = New System.Drawing.Size(160, 24)
		Me.btnAddApp.TabIndex = 2
		Me.btnAddApp.Text = "Add Some Appointments"
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.optStacked)
		Me.GroupBox2.Controls.Add(Me.optSorted)
		Me.GroupBox2.Location = New System.Drawing.Point(16, 160)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(256, 56)
		Me.GroupBox2.TabIndex = 1
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "Appointment Format"
		'
		'optStacked
		'
		Me.optStacked.Location = New System.Drawing.Point(160, 24)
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
		Me.optSorted.Size = New System.Drawing.Size(88, 16)
		Me.optSorted.TabIndex = 0
		Me.optSorted.TabStop = True
		Me.optSorted.Text = "Sorted"
		'
		'Label6
		'
		Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.SystemColors.Highlight
		Me.Label6.Location = New System.Drawing.Point(8, 8)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(272, 144)
		Me.Label6.TabIndex = 0
		Me.Label6.Text = "The zalvevikCalendar control can also display appointments. Appointments can be displa" & _
		"yed in two different ways. A sorted method attempts to draw the appointment in o" & _
		"ne continuous line and always in the same horizontal position. A stacked method " & _
		"breaks the appointment up in pieces for each day, and may not necessarily be pla" & _
		"ced in the same horizontal position."
		'
		'TabPage4
		'
		Me.TabPage4.Controls.Add(Me.PropertyGrid1)
		Me.TabPage4.Location = New System.Drawing.Point(4, 22)
		Me.TabPage4.Name = "TabPage4"
		Me.TabPage4.Size = New System.Drawing.Size(288, 374)
		Me.TabPage4.TabIndex = 3
		Me.TabPage4.Text = "Properties"
		'
		'PropertyGrid1
		'
		Me.PropertyGrid1.CommandsVisibleIfAvailable = True
		Me.PropertyGrid1.HelpVisible = False
		Me.PropertyGrid1.LargeButtons = False
		Me.PropertyGrid1.LineColor = System.Drawing.SystemColors.ScrollBar
		Me.PropertyGrid1.Location = New System.Drawing.Point(8, 8)
		Me.PropertyGrid1.Name = "PropertyGrid1"
		Me.PropertyGrid1.Size = New System.Drawing.Size(272, 360)
		Me.PropertyGrid1.TabIndex = 0
		Me.PropertyGrid1.Text = "PropertyGrid1"
		Me.PropertyGrid1.ToolbarVisible = False
		Me.PropertyGrid1.ViewBackColor = System.Drawing.SystemColors.Window
		Me.PropertyGrid1.ViewForeColor = System.Drawing.SystemColors.WindowText
		'
		'Button1
		'
		Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button1.Location = New System.Drawing.Point(688, 440)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(80, 24)
		Me.Button1.TabIndex = 2
		Me.Button1.Text = "E&xit"
		'
		'lblFont
		'
		Me.lblFont.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFont.Location = New System.Drawing.Point(480, 440)
		Me.lblFont.Name = "lblFont"
		Me.lblFont.Size = New System.Drawing.Size(40, 24)
		Me.lblFont.TabIndex = 3
		Me.lblFont.Text = "Font"
		Me.lblFont.Visible = False
		'
		'Form1
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(784, 477)
		Me.Controls.Add(Me.lblFont)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.TabControl1)
		Me.Controls.Add(Me.ZalvevikCalendar1)
		Me.Name = "Form1"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "zalvevikCalendar General Demo"
		Me.TabControl1.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		Me.GroupBox1.ResumeLayout(False)
		Me.TabPage2.ResumeLayout(False)
		Me.TabPage3.ResumeLayout(False)
		Me.GroupBox2.ResumeLayout(False)
		Me.TabPage4.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

#End Region

End Class
