''' <summary>
''' Shows the appointment that FormMain hands over: its start and end, the all-day flag, the
''' subject, and the contact and location picked from the control's lists (0 is none). OK is the
''' owner's own part (FormAppointmentDetail.DayView.vb here; 005 takes this file with its own
''' part); Cancel changes nothing.
''' </summary>
Partial Public Class FormAppointmentDetail
	Inherits System.Windows.Forms.Form

	Public intContactIDStart As Integer
	Public intLocationIDStart As Integer

	Friend WithEvents TextBoxSubject As New TextBox
	Friend WithEvents DateTimePickerStartDate As New DateTimePicker
	Friend WithEvents DateTimePickerStartTime As New DateTimePicker
	Friend WithEvents DateTimePickerEndDate As New DateTimePicker
	Friend WithEvents DateTimePickerEndTime As New DateTimePicker
	Friend WithEvents CheckBoxAllDay As New CheckBox
	Friend WithEvents ComboBoxContact As New ComboBox
	Friend WithEvents ComboBoxLocation As New ComboBox
	Friend WithEvents ButtonOK As New Button
	Friend WithEvents ButtonCancel As New Button

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub InitializeComponent()
		AddRow("Subject:", 12, TextBoxSubject, 264)
		AddRow("Start:", 44, DateTimePickerStartDate, 120)
		AddRow("", 44, DateTimePickerStartTime, 136, 208)
		AddRow("End:", 76, DateTimePickerEndDate, 120)
		AddRow("", 76, DateTimePickerEndTime, 136, 208)
		AddRow("", 108, CheckBoxAllDay, 160)
		AddRow("Contact:", 140, ComboBoxContact, 264)
		AddRow("Location:", 172, ComboBoxLocation, 264)
		AddRow("", 212, ButtonOK, 75, 188)
		AddRow("", 212, ButtonCancel, 75, 269)
		Me.DateTimePickerStartDate.Format = DateTimePickerFormat.Short
		Me.DateTimePickerEndDate.Format = DateTimePickerFormat.Short
		Me.DateTimePickerStartTime.Format = DateTimePickerFormat.Time
		Me.DateTimePickerStartTime.ShowUpDown = True
		Me.DateTimePickerEndTime.Format = DateTimePickerFormat.Time
		Me.DateTimePickerEndTime.ShowUpDown = True
		Me.CheckBoxAllDay.Text = "All day event"
		Me.ComboBoxContact.DropDownStyle = ComboBoxStyle.DropDownList
		Me.ComboBoxLocation.DropDownStyle = ComboBoxStyle.DropDownList
		Me.ButtonOK.Text = "OK"
		Me.ButtonOK.DialogResult = DialogResult.OK
		Me.ButtonCancel.Text = "Cancel"
		Me.ButtonCancel.DialogResult = DialogResult.Cancel
		Me.AcceptButton = Me.ButtonOK
		Me.CancelButton = Me.ButtonCancel
		Me.ClientSize = New Size(360, 248)
		Me.FormBorderStyle = FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.ShowInTaskbar = False
		Me.StartPosition = FormStartPosition.CenterParent
		Me.Text = "Appointment Detail"
	End Sub

	''' <summary>
	''' Places a control on a row, with its label (if any) on the left.
	''' </summary>
	Private Sub AddRow(ByVal strLabel As String, ByVal intTop As Integer, ByVal ctl As Control, ByVal intWidth As Integer, Optional ByVal intLeft As Integer = 80)
		If strLabel <> "" Then
			Dim lbl As New Label
			lbl.Text = strLabel
			lbl.SetBounds(12, intTop + 3, 68, 20)
			Me.Controls.Add(lbl)
		End If
		ctl.SetBounds(intLeft, intTop, intWidth, If(TypeOf ctl Is Button, 24, 20))
		Me.Controls.Add(ctl)
	End Sub

	Private Sub FormAppointmentDetail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim fm As FormMain = CType(Owner, FormMain)
		ComboBoxContact.Items.Add("(none)")
		ComboBoxContact.SelectedIndex = 0
		For Each l_CT As Zalvevik.PIM.zalvevikContactItem In Contacts(fm)
			ComboBoxContact.Items.Add(l_CT.Label())
			If l_CT.RecordID = intContactIDStart Then ComboBoxContact.SelectedIndex = ComboBoxContact.Items.Count - 1
		Next
		ComboBoxLocation.Items.Add("(none)")
		ComboBoxLocation.SelectedIndex = 0
		For Each l_LC As Zalvevik.PIM.zalvevikLocationItem In Locations(fm)
			ComboBoxLocation.Items.Add(l_LC.Title)
			If l_LC.RecordID = intLocationIDStart Then ComboBoxLocation.SelectedIndex = ComboBoxLocation.Items.Count - 1
		Next
	End Sub

	''' <summary>
	''' Writes the pickers, the flag, the subject and the chosen contact and location into the
	''' appointment; the ids also go to FormMain's intAppointmentContactID/intAppointmentLocationID.
	''' </summary>
	Private Sub WriteEdits(ByVal fm As FormMain, ByVal appt As Zalvevik.PIM.zalvevikAppointmentItem)
		' Entry 0 of each list is "(none)"; the others follow the control's collections.
		fm.intAppointmentContactID = If(ComboBoxContact.SelectedIndex > 0, Contacts(fm).Item(ComboBoxContact.SelectedIndex - 1).RecordID, 0)
		fm.intAppointmentLocationID = If(ComboBoxLocation.SelectedIndex > 0, Locations(fm).Item(ComboBoxLocation.SelectedIndex - 1).RecordID, 0)
		appt.Start = DateTimePickerStartDate.Value.Date + DateTimePickerStartTime.Value.TimeOfDay
		appt.End = DateTimePickerEndDate.Value.Date + DateTimePickerEndTime.Value.TimeOfDay
		appt.AllDayEvent = CheckBoxAllDay.Checked
		appt.Text = TextBoxSubject.Text
		appt.ContactID = fm.intAppointmentContactID.ToString
		appt.LocationID = fm.intAppointmentLocationID.ToString
	End Sub
End Class
