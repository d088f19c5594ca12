Partial Class FormMain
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
	Friend WithEvents ZalvevikDayView1 As Zalvevik.WinControl.DayView.zalvevikDayView
	Friend WithEvents OpenFileDialogData As System.Windows.Forms.OpenFileDialog
	Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
	Friend WithEvents ButtonInfo As System.Windows.Forms.Button
	Friend WithEvents ContextMenuAppointment As System.Windows.Forms.ContextMenu
	Friend WithEvents MenuItemEditAppointment As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemDeleteAppointment As System.Windows.Forms.MenuItem
	Friend WithEvents ContextMenuBlank As System.Windows.Forms.ContextMenu
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.ZalvevikDayView1 = New Zalvevik.WinControl.DayView.zalvevikDayView
		Me.ContextMenuAppointment = New System.Windows.Forms.ContextMenu
		Me.MenuItemEditAppointment = New System.Windows.Forms.MenuItem
		Me.MenuItemDeleteAppointment = New System.Windows.Forms.MenuItem
		Me.OpenFileDialogData = New System.Windows.Forms.OpenFileDialog
		Me.TextBox1 = New System.Windows.Forms.TextBox
		Me.ButtonInfo = New System.Windows.Forms.Button
		Me.ContextMenuBlank = New System.Windows.Forms.ContextMenu
		Me.SuspendLayout()
		'
		'ZalvevikDayView1
		'
		Me.ZalvevikDayView1.AllDayBackColor = System.Drawing.Color.PowderBlue
		Me.ZalvevikDayView1.AllDayBackColorTo = System.Drawing.Color.LightSteelBlue
		Me.ZalvevikDayView1.AppointmentDialog = False
		Me.ZalvevikDayView1.AppointmentForeColor = System.Drawing.Color.Black
		Me.ZalvevikDayView1.BackColor = System.Drawing.Color.FromArgb(CType(220, Byte), CType(220, Byte), CType(220, Byte))
		Me.ZalvevikDayView1.BarBottomColor = System.Drawing.Color.FromArgb(CType(169, Byte), CType(169, Byte), CType(169, Byte))
		Me.ZalvevikDayView1.BarTopColor = System.Drawing.Color.FromArgb(CType(70, Byte), CType(130, Byte), CType(180, Byte))
		Me.ZalvevikDayView1.BorderColor = System.Drawing.Color.FromArgb(CType(70, Byte), CType(130, Byte), CType(180, Byte))
		Me.ZalvevikDayView1.ColumnSepColor = System.Drawing.Color.FromArgb(CType(70, Byte), CType(130, Byte), CType(180, Byte))
		Me.ZalvevikDayView1.ColumnSepColorTo = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(255, Byte))
		Me.ZalvevikDayView1.ColumnSepWidth = 1
		Me.ZalvevikDayView1.ContextMenu = Me.ContextMenuAppointment
		Me.ZalvevikDayView1.CurrentShadowColor = System.Drawing.Color.FromArgb(CType(240, Byte), CType(230, Byte), CType(140, Byte))
		Me.ZalvevikDayView1.CurrentTimeColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(215, Byte), CType(0, Byte))
		Me.ZalvevikDayView1.Date = New Date(2004, 10, 25, 0, 0, 0, 0)
		Me.ZalvevikDayView1.DateEnd = New Date(2004, 10, 31, 0, 0, 0, 0)
		Me.ZalvevikDayView1.DateFormat = "d             M n/Y"
		Me.ZalvevikDayView1.Days = 7
		Me.ZalvevikDayView1.DisplayColumns = 5
		Me.ZalvevikDayView1.DisplayContact = True
		Me.ZalvevikDayView1.DisplayCurrentDate = False
		Me.ZalvevikDayView1.DisplayLocation = True
		Me.ZalvevikDayView1.DisplayTime = True
		Me.ZalvevikDayView1.DragLineColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(255, Byte))
		Me.ZalvevikDayView1.Font = New System.Drawing.Font("Franklin Gothic Medium", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ZalvevikDayView1.ForeColor = System.Drawing.Color.FromArgb(CType(178, Byte), CType(34, Byte), CType(34, Byte))
		Me.ZalvevikDayView1.HeaderBackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
		Me.ZalvevikDayView1.HeaderBackColorTo = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(255, Byte))
		Me.ZalvevikDayView1.HeaderFont = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ZalvevikDayView1.HeaderForeColor = System.Drawing.Color.FromArgb(CType(112, Byte), CType(128, Byte), CType(144, Byte))
		Me.ZalvevikDayView1.HeaderHeight = 50
		Me.ZalvevikDayView1.HeaderWordWrap = True
		Me.ZalvevikDayView1.HourFont = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ZalvevikDayView1.Location = New System.Drawing.Point(8, 48)
		Me.ZalvevikDayView1.MergeInfoLine = True
		Me.ZalvevikDayView1.MonthNames = New String(11) {"" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec"}
		Me.ZalvevikDayView1.MultipleSelect = True
		Me.ZalvevikDayView1.Name = "ZalvevikDayView1"
		Me.ZalvevikDayView1.NonPrimeColor = System.Drawing.Color.FromArgb(CType(245, Byte), CType(245, Byte), CType(245, Byte))
		Me.ZalvevikDayView1.PrimeTimeColor = System.Drawing.Color.FromArgb(CType(211, Byte), CType(211, Byte), CType(211, Byte))
		Me.ZalvevikDayView1.PrintFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ZalvevikDayView1.SelectedBackColor = System.Drawing.Color.FromArgb(CType(128, Byte), CType(128, Byte), CType(128, Byte))
		Me.ZalvevikDayView1.SelectedTimeColor = System.Drawing.Color.FromArgb(CType(169, Byte), CType(169, Byte), CType(169, Byte))
		Me.ZalvevikDayView1.Size = New System.Drawing.Size(760, 504)
		Me.ZalvevikDayView1.TabIndex = 0
		Me.ZalvevikDayView1.TaskBarColor = System.Drawing.Color.MidnightBlue
		Me.ZalvevikDayView1.TaskBarWidth = 4
		Me.ZalvevikDayView1.TimeBackColor = System.Drawing.Color.FromArgb(CType(211, Byte), CType(211, Byte), CType(211, Byte))
		Me.ZalvevikDayView1.TimeBackColorTo = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(255, Byte))
		Me.ZalvevikDayView1.TimeFont = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ZalvevikDayView1.TimeIncrement = 30
		Me.ZalvevikDayView1.TitleBackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
		Me.ZalvevikDayView1.TitleBackColorTo = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(255, Byte))
		Me.ZalvevikDayView1.TitleFont = New System.Drawing.Font("Copperplate Gothic Light", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ZalvevikDayView1.TitleForeColor = System.Drawing.Color.FromArgb(CType(178, Byte), CType(34, Byte), CType(34, Byte))
		Me.ZalvevikDayView1.TitleText = "XYZ Company"
		Me.ZalvevikDayView1.TitleWordWrap = True
		Me.ZalvevikDayView1.VertScrollValue = 14
		'
		'ContextMenuAppointment
		'
		Me.ContextMenuAppointment.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemEditAppointment, Me.MenuItemDeleteAppointment})
		'
		'MenuItemEditAppointment
		'
		Me.MenuItemEditAppointment.Index = 0
		Me.MenuItemEditAppointment.Text = "Edit Appointment"
		'
		'MenuItemDeleteAppointment
		'
		Me.MenuItemDeleteAppointment.Index = 1
		Me.MenuItemDeleteAppointment.Text = "Delete Appointment"
		'
		'TextBox1
		'
		Me.TextBox1.BackColor = System.Drawing.Color.GhostWhite
		Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.TextBox1.Location = New System.Drawing.Point(8, 3)
		Me.TextBox1.Multiline = True
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.ReadOnly = True
		Me.TextBox1.Size = New System.Drawing.Size(688, 40)
		Me.TextBox1.TabIndex = 2
		Me.TextBox1.Text = "This databinding demo illustrates the connection of the zalvevikDayView control to a da" & _
		"tabase. To move or resize an appointment click and drag the side, top, or bottom" & _
		" of the appointment. To edit the appointment detail double click or right mouse " & _
		"click on the appointment.  Right mouse click to delete an appointment.  Please p" & _
		"ress the Learn More button for detailed information on databinding the zalvevikDayVie" & _
		"w control."
		'
		'ButtonInfo
		'
		Me.ButtonInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.ButtonInfo.Location = New System.Drawing.Point(708, 8)
		Me.ButtonInfo.Name = "ButtonInfo"
		Me.ButtonInfo.Size = New System.Drawing.Size(72, 32)
		Me.ButtonInfo.TabIndex = 3
		Me.ButtonInfo.Text = "Learn More"
		'
		'FormMain
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.GhostWhite
		Me.ClientSize = New System.Drawing.Size(782, 556)
		Me.Controls.Add(Me.ButtonInfo)
		Me.Controls.Add(Me.TextBox1)
		Me.Controls.Add(Me.ZalvevikDayView1)
		Me.ForeColor = System.Drawing.Color.Black
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormMain"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "zalvevikDayView Databinding Demo"
		Me.ResumeLayout(False)

	End Sub
End Class
