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
    Friend WithEvents ZalvevikCalendar1 As Zalvevik.WinControl.Calendar.zalvevikCalendar
    Friend WithEvents OpenFileDialogData As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ContextMenuAppointment As System.Windows.Forms.ContextMenu
    Friend WithEvents ButtonToggleView As System.Windows.Forms.Button
    Friend WithEvents ContextMenuBlank As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItemAppointmentEdit As System.Windows.Forms.MenuItem
    Friend WithEvents ButtonInfo As System.Windows.Forms.Button
    Friend WithEvents MenuItemAddNewAppointment As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenuNoAppointment As System.Windows.Forms.ContextMenu
    Friend WithEvents ToolTipCalendar As System.Windows.Forms.ToolTip
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents MenuItemAppointmentDelete As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ZalvevikCalendar1 = New Zalvevik.WinControl.Calendar.zalvevikCalendar
        Me.OpenFileDialogData = New System.Windows.Forms.OpenFileDialog
        Me.ContextMenuAppointment = New System.Windows.Forms.ContextMenu
        Me.MenuItemAppointmentEdit = New System.Windows.Forms.MenuItem
        Me.MenuItemAppointmentDelete = New System.Windows.Forms.MenuItem
        Me.ButtonToggleView = New System.Windows.Forms.Button
        Me.ContextMenuBlank = New System.Windows.Forms.ContextMenu
        Me.ContextMenuNoAppointment = New System.Windows.Forms.ContextMenu
        Me.MenuItemAddNewAppointment = New System.Windows.Forms.MenuItem
        Me.ToolTipCalendar = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonInfo = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'ZalvevikCalendar1
        '
        Me.ZalvevikCalendar1.AppointmentBackColor = System.Drawing.Color.LightSlateGray
        Me.ZalvevikCalendar1.AppointmentDialog = False
        Me.ZalvevikCalendar1.AppointmentForeColor = System.Drawing.Color.White
        Me.ZalvevikCalendar1.AppointmentHeight = 16
        Me.ZalvevikCalendar1.BackColor = System.Drawing.Color.White
        Me.ZalvevikCalendar1.BackColorTo = System.Drawing.Color.LightGray
        Me.ZalvevikCalendar1.BackFillType = Zalvevik.enumFillType.Horizontal
        Me.ZalvevikCalendar1.BorderType = Zalvevik.enumBorderType.ThreeD
        Me.ZalvevikCalendar1.DateFont = New System.Drawing.Font("Franklin Gothic Medium", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikCalendar1.DateFormat = "D M n/Y"
        Me.ZalvevikCalendar1.HeaderFillType = Zalvevik.enumFillType.Horizontal
        Me.ZalvevikCalendar1.Location = New System.Drawing.Point(0, 56)
        Me.ZalvevikCalendar1.Name = "ZalvevikCalendar1"
        Me.ZalvevikCalendar1.SelectedBackColor = System.Drawing.Color.Navy
        Me.ZalvevikCalendar1.SelectedForeColor = System.Drawing.Color.Lavender
        Me.ZalvevikCalendar1.Size = New System.Drawing.Size(752, 464)
        Me.ZalvevikCalendar1.TabIndex = 0
        Me.ZalvevikCalendar1.TipsDisplay = True
        Me.ZalvevikCalendar1.TipsType = Zalvevik.WinControl.Calendar.enumTipsType.Automatic
        Me.ZalvevikCalendar1.TitleFillType = Zalvevik.enumFillType.Horizontal
        Me.ZalvevikCalendar1.TitleFont = New System.Drawing.Font("Franklin Gothic Medium", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikCalendar1.VertScrollValue = New Date(2004, 11, 29, 0, 0, 0, 0)
        Me.ZalvevikCalendar1.YearFormat = Zalvevik.WinControl.Calendar.enumYearDisplay.TwoDigits
        '
        'OpenFileDialogData
        '
        '
        'ContextMenuAppointment
        '
        Me.ContextMenuAppointment.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemAppointmentEdit, Me.MenuItemAppointmentDelete})
        '
        'MenuItemAppointmentEdit
        '
        Me.MenuItemAppointmentEdit.Index = 0
        Me.MenuItemAppointmentEdit.Text = "Edit"
        '
        'MenuItemAppointmentDelete
        '
        Me.MenuItemAppointmentDelete.Index = 1
        Me.MenuItemAppointmentDelete.Text = "Delete"
        '
        'ButtonToggleView
        '
        Me.ButtonToggleView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonToggleView.Location = New System.Drawing.Point(661, 28)
        Me.ButtonToggleView.Name = "ButtonToggleView"
        Me.ButtonToggleView.Size = New System.Drawing.Size(88, 24)
        Me.ButtonToggleView.TabIndex = 1
        Me.ButtonToggleView.Text = "Weekly View"
        '
        'ContextMenuNoAppointment
        '
        Me.ContextMenuNoAppointment.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemAddNewAppointment})
        '
        'MenuItemAddNewAppointment
        '
        Me.MenuItemAddNewAppointment.Index = 0
        Me.MenuItemAddNewAppointment.Text = "Add New Appointment"
        '
        'ButtonInfo
        '
        Me.ButtonInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonInfo.Location = New System.Drawing.Point(661, 2)
        Me.ButtonInfo.Name = "ButtonInfo"
        Me.ButtonInfo.Size = New System.Drawing.Size(88, 24)
        Me.ButtonInfo.TabIndex = 5
        Me.ButtonInfo.Text = "Learn More"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.GhostWhite
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Franklin Gothic Medium", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(8, 7)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(648, 48)
        Me.TextBox1.TabIndex = 4
        Me.TextBox1.Text = "This databinding demo illustrates the connection of the zalvevikCalendar control to a " & _
            "database. To edit the appointment detail double click or right mouse click on th" & _
            "e appointment.  To add a new appointment, right mouse click on a date. Please pr" & _
            "ess the Learn More button for detailed information on databinding the zalvevikCalenda" & _
            "r control."
        '
        'FormMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.GhostWhite
        Me.ClientSize = New System.Drawing.Size(752, 516)
        Me.Controls.Add(Me.ButtonInfo)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.ButtonToggleView)
        Me.Controls.Add(Me.ZalvevikCalendar1)
        Me.Font = New System.Drawing.Font("Franklin Gothic Medium", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FormMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "zalvevikCalendar Data Binding Demo"
        Me.ResumeLayout(False)

    End Sub

End Class
