' A week calendar form backed by an Access database through OLE DB, kept in step with a day view
' control in both directions. On load it opens the database, shifts every stored appointment
' forward by the days since the last run, then fills the control's contacts, locations and
' appointments. Control events then write back to the Appointments table: new items are inserted,
' edited or retyped ones updated, and deleted ones removed. One connection, one command and one
' reader field are shared by every method, so each method sets the command text and connection
' itself and closes its reader before the next query runs.
Imports System.Data.OleDb

Public Class FormMain

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		System.Windows.Forms.Application.EnableVisualStyles()
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	''' <summary>
	''' Opened once in FormMain_Load and closed only when the day view is disposed; every query in
	''' the form runs on it.
	''' </summary>
	Public odbConn As OleDbConnection
	Dim cmdString As String
	''' <summary>
	''' Shared by all queries, so any parameters it carries persist until something clears them.
	''' </summary>
	Dim odbCommand As New OleDbCommand
	Dim odbDataAdapter As New OleDbDataAdapter
	Dim odbDataReader As OleDbDataReader

	Private intSelectedAppointment As Integer

	Public intAppointmentContactID As Integer
	Public intAppointmentLocationID As Integer
	''' <summary>
	''' Index into the control's Appointments collection, set by right-click or by EditAppointment,
	''' and read by the context menu handlers.
	''' </summary>
	Public intAppointment2Edit As Integer

	Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim strAccessFile As String = Application.StartupPath & "\DayViewDemo.mdb"
		Try
			' If the database is not beside the program, the user may pick it; on Cancel the
			' original path is kept and Open fails into the Catch below.
			If Not System.IO.File.Exists(strAccessFile) Then
				OpenFileDialogData.InitialDirectory = System.Windows.Forms.Application.StartupPath
				OpenFileDialogData.FileName = "DayViewDemo.mdb"
				If OpenFileDialogData.ShowDialog = DialogResult.OK Then
					strAccessFile = OpenFileDialogData.FileName
				End If
			End If
			'Open Access Connection
			odbConn = New OleDbConnection()
			Dim ConnString As String = "Provider=Microsoft.Jet.OLEDB.4.0;" _
					& "Data Source=" + strAccessFile
			odbConn.ConnectionString = ConnString
			odbConn.Open()

			' Runs before any loading so the appointments read below already carry the shifted
			' dates.
			MakeAppointmentsCurrent()
			ZalvevikDayView1.Date = Today
			ZalvevikDayView1.DateEnd = Today.AddDays(ZalvevikDayView1.Days)
			ZalvevikDayView1.Days = 7
			ZalvevikDayView1.DisplayColumns = 5
			ZalvevikDayView1.DisplayContact = True
			ZalvevikDayView1.DisplayLocation = True

			' Contacts and locations are loaded before appointments, whose ContactID and
			' LocationID are kept as strings in the same form as the contacts' and locations'
			' EntryID.
			LoadContacts()
			LoadLocations()
			LoadAppointments(ZalvevikDayView1.Date, ZalvevikDayView1.DateEnd)

		Catch ex As Exception
			System.Windows.Forms.MessageBox.Show("Error: " & ex.ToString, "Error")
		End Try
	End Sub

	Private Sub MakeAppointmentsCurrent() 'routine will update the dates if necessary.
		' The loop keeps the value from the last row read, so with several System rows only the
		' last counts.
		Dim dtDatabaseDate As Date
		cmdString = "SELECT System.DataBaseDate FROM System"
		odbCommand.Connection = odbConn
		odbCommand.CommandText = cmdString
		odbDataReader = odbCommand.ExecuteReader
		Do While odbDataReader.Read()
			dtDatabaseDate = CDate(odbDataReader("DataBaseDate"))
		Loop
		odbDataReader.Close()
		Dim intDaysDifference As Integer
		' Example: a stamp from three days ago gives 3, and every start and end moves three days
		' later; a stamp in the future gives a negative count and moves them earlier.
		intDaysDifference = CInt(DateDiff(DateInterval.Day, dtDatabaseDate.Date, Today))
		' An Integer used as a condition is True for any nonzero value, so nothing is shifted or
		' re-stamped when the stamp is already today.
		If intDaysDifference Then
			cmdString = "UPDATE Appointments SET Appointments.StartDateTime = DateAdd('d', " & intDaysDifference.ToString & ",[Appointments]![StartDateTime]), " _
			   & "Appointments.EndDateTime = DateAdd('d'," & intDaysDifference.ToString & " ,[Appointments]![EndDateTime])"
			odbCommand.CommandText = cmdString
			odbCommand.Connection = odbConn
			odbCommand.ExecuteNonQuery()
			' Stamping the date keeps a second run on the same day from shifting again.
			' Only the stamp's date is counted, so the time part of NOW() does not matter.
			cmdString = "UPDATE System SET System.DataBaseDate = NOW()"
			odbCommand.CommandText = cmdString
			odbCommand.Connection = odbConn
			odbCommand.ExecuteNonQuery()
		End If
	End Sub

	Private Sub LoadContacts()
		cmdString = _
				"SELECT Contacts.ContactID, Contacts.LastName, Contacts.FirstName FROM Contacts ORDER BY Contacts.LastName, Contacts.FirstName"

		odbCommand.Connection = odbConn
		odbCommand.CommandText = cmdString
		odbDataReader = odbCommand.ExecuteReader()
		' Cleared first so a reload replaces the list rather than appending duplicates.
		ZalvevikDayView1.Contacts.Clear()
		Dim l_CT As Zalvevik.PIM.zalvevikContactItem

		Do While odbDataReader.Read()
			l_CT = New Zalvevik.PIM.zalvevikContactItem
			l_CT.LastName = CStr(odbDataReader("LastName"))
			l_CT.FirstName = CStr(odbDataReader("FirstName"))
			l_CT.RecordID = CInt(odbDataReader("ContactID"))
			' EntryID holds the same ID as text, which is how appointments refer to a contact.
			l_CT.EntryID = CStr(odbDataReader("ContactID"))
			ZalvevikDayView1.Contacts.Add(l_CT)
		Loop
		odbDataReader.Close()
	End Sub
	Private Sub LoadLocations()
		cmdString = _
				"SELECT Locations.* FROM Locations ORDER BY Locations.LocationTitle"
		odbCommand.Connection = odbConn
		odbCommand.CommandText = cmdString
		odbDataReader = odbCommand.ExecuteReader()
		ZalvevikDayView1.Locations.Clear()
		Dim l_LC As Zalvevik.PIM.zalvevikLocationItem

		Do While odbDataReader.Read()

			l_LC = New Zalvevik.PIM.zalvevikLocationItem
			l_LC.Title = CStr(odbDataReader("LocationTitle"))
			l_LC.RecordID = CInt(odbDataReader("LocationID"))
			l_LC.EntryID = CStr(odbDataReader("LocationID"))
			ZalvevikDayView1.Locations.Add(l_LC)
		Loop
		odbDataReader.Close()
	End Sub

	Private Sub LoadAppointments(ByVal dtDate2LoadStart As DateTime, ByVal dtDate2LoadEnd As DateTime)
		Try
			'Usage: used to load the appointments to the appointments table.
			'Description: This routine will take the parameters from the sub
			'call and will load the appointments for the selected date range.
			odbCommand.Parameters.Add("@apptDate2Start", dtDate2LoadStart)
			odbCommand.Parameters.Add("@apptDate2End", dtDate2LoadEnd)
			' Only the start time is tested, inclusive at both ends, so an appointment that starts
			' before the range and runs into it is not loaded.
			cmdString = "SELECT Appointments.AppointmentID, Appointments.StartDateTime, Appointments.EndDateTime, Appointments.LocationID, Appointments.ContactID, Appointments.AppointmentText, Appointments.AllDayEvent " _
						& "FROM Appointments " _
						& "WHERE (Appointments.StartDateTime >= @apptDate2Start AND Appointments.StartDateTime <= @apptDate2End)"
			odbCommand.Connection = odbConn
			odbCommand.CommandText = cmdString
			odbDataReader = odbCommand.ExecuteReader()
			ZalvevikDayView1.Appointments.Clear()
			Dim l_AP As Zalvevik.PIM.zalvevikAppointmentItem
			Do While odbDataReader.Read()

				l_AP = New Zalvevik.PIM.zalvevikAppointmentItem

				l_AP.Start = CDate(odbDataReader("StartDateTime"))
				l_AP.End = CDate(odbDataReader("EndDateTime"))
				l_AP.AllDayEvent = CBool(odbDataReader("AllDayEvent"))
				' A null text becomes an empty string; the other columns are converted directly.
				l_AP.Text = CType(IIf(IsDBNull(odbDataReader("AppointmentText")), "", odbDataReader("AppointmentText")), String)
				l_AP.ContactID = CStr(odbDataReader("ContactID"))
				l_AP.LocationID = CStr(odbDataReader("LocationID"))
				l_AP.RecordID = CInt(odbDataReader("AppointmentID"))
				' EntryID holds the key used in the WHERE clauses of later updates and deletes.
				l_AP.EntryID = CInt(odbDataReader("AppointmentID")).ToString
				ZalvevikDayView1.Appointments.Add(l_AP)

			Loop
			odbDataReader.Close()
		Catch ex As Exception
			' A row that fails to read leaves the reader open, which would block the shared
			' command, so it is closed here.
			If Not odbDataReader Is Nothing Then odbDataReader.Close()
			MessageBox.Show("Error: " & ex.ToString, "Error")
		End Try
	End Sub


	''' <summary>
	''' Has no declared return type, so it returns Object. Month and day are not zero-padded, and
	''' TimeOfDay prints as a 24-hour hh:mm:ss TimeSpan, so 2 PM becomes 14:00:00 rather than an
	''' AM/PM form, with fractional seconds appended when present.
	''' </summary>
	Public Function Date2Parameter(ByVal dt2Convert As Date)
		'converts date to required format for access parameter
		'Original format: #Year-Month-Day Hour:Minute:Second  AM#
		'Sample format:  #2000-11-12 10:30:00 AM#
		'This format is required for access date parameters

		Dim strDateConverted As String
		strDateConverted = "#" & dt2Convert.Year.ToString & "-"
		strDateConverted = strDateConverted & dt2Convert.Month.ToString & "-"
		strDateConverted = strDateConverted & dt2Convert.Day.ToString & " "
		strDateConverted = strDateConverted & dt2Convert.TimeOfDay.ToString & "#"
		Return strDateConverted
	End Function

	Private Sub ZalvevikDayView1_AfterAppointmentChange(ByVal sender As Object, ByVal e As Zalvevik.WinControl.DayView.AfterAppointmentChangeEventArgs) Handles ZalvevikDayView1.AfterAppointmentChange
		'saves Appointment to date table
		SaveAppointment2Table(ZalvevikDayView1.Appointments.Item(e.Index))
	End Sub

	Private Sub DeleteAppointment(ByVal intApptIndex As Integer)
		Dim dvAppt2Delete As Zalvevik.PIM.zalvevikAppointmentItem = ZalvevikDayView1.Appointments.Item(intApptIndex) 'sets the appt to delete object
		' Reads the item by index, so it must run while the item is still in the collection.
		cmdString = "DELETE FROM Appointments WHERE Appointments.AppointmentID = " & dvAppt2Delete.EntryID
		odbCommand.CommandText = cmdString
		odbCommand.Connection = odbConn
		odbCommand.ExecuteNonQuery()
	End Sub

	Private Sub ZalvevikDayView1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZalvevikDayView1.Disposed
		odbConn.Close()
	End Sub

	Private Sub ZalvevikDayView1_AppointmentDoubleClick(ByVal sender As Object, ByVal e As Zalvevik.WinControl.DayView.AppointmentDoubleClickEventArgs) Handles ZalvevikDayView1.AppointmentDoubleClick
		EditAppointment(e.Index)
	End Sub

	Private Sub ZalvevikDayView1_AppointmentTextChange(ByVal sender As Object, ByVal e As Zalvevik.WinControl.DayView.AppointmentTextChangeEventArgs) Handles ZalvevikDayView1.AppointmentTextChange
		SaveAppointment2Table(ZalvevikDayView1.Appointments.Item(e.Index))
	End Sub

	Private Sub ZalvevikDayView1_AfterAppointmentSelect(ByVal sender As Object, ByVal e As Zalvevik.WinControl.DayView.AfterAppointmentSelectEventArgs) Handles ZalvevikDayView1.AfterAppointmentSelect
		' Stored but not read anywhere in this form; editing and deleting use intAppointment2Edit.
		intSelectedAppointment = e.Index
	End Sub

	Private Sub ZalvevikDayView1_AppointmentRightClick(ByVal sender As Object, ByVal e As Zalvevik.WinControl.DayView.AppointmentRightClickEventArgs) Handles ZalvevikDayView1.AppointmentRightClick
		intAppointment2Edit = e.Index
	End Sub

	Public Sub SaveAppointment2Table(ByVal dvAppt2Save As Zalvevik.PIM.zalvevikAppointmentItem)
		' Dates are embedded as Jet date literals built by Date2Parameter, while the text goes
		' through a parameter so quotes in it cannot break the statement. Blank contact or
		' location IDs are written as 0, and AllDayEvent is written as True or False.
		cmdString = "UPDATE Appointments SET Appointments.StartDateTime = " _
			   & Date2Parameter(dvAppt2Save.Start) & ", " _
			   & "Appointments.EndDateTime = " _
			   & Date2Parameter(CDate(dvAppt2Save.End.ToString())) & ", " _
			   & "Appointments.AppointmentText = @AppointmentText, " _
			   & "Appointments.AllDayEvent = " _
			   & dvAppt2Save.AllDayEvent.ToString & ", " _
			   & "Appointments.LocationID = " _
			   & IIf(dvAppt2Save.LocationID = "", "0", dvAppt2Save.LocationID) & ", " _
			   & "Appointments.ContactID = " _
			   & IIf(dvAppt2Save.ContactID = "", "0", dvAppt2Save.ContactID) & " " _
			   & "WHERE Appointments.AppointmentID = " _
			   & dvAppt2Save.EntryID
		odbCommand.CommandText = cmdString
		odbCommand.Connection = odbConn
		' OLE DB matches parameters by position, not name, so clearing first leaves
		' @AppointmentText as the only one and drops any left by LoadAppointments.
		odbCommand.Parameters.Clear()
		odbCommand.Parameters.AddWithValue("@AppointmentText", IIf(dvAppt2Save.Text Is Nothing, "", dvAppt2Save.Text))
		odbCommand.ExecuteNonQuery()
	End Sub

	Private Sub MenuItemEditAppointment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemEditAppointment.Click
		EditAppointment(intAppointment2Edit)
	End Sub

	Private Sub MenuItemDeleteAppointment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemDeleteAppointment.Click
		Dim strRemove As String
		strRemove = "Do you wish to delete the appointment?"

		If MessageBox.Show(strRemove, "Confirm Delete Appointment", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
			' The database row goes first because DeleteAppointment reads the item at this index,
			' which RemoveAt then invalidates.
			DeleteAppointment(intAppointment2Edit) 'Deleted from database
			ZalvevikDayView1.Appointments.RemoveAt(intAppointment2Edit) 'Deleted from Dayview
		End If
	End Sub

	Private Sub ZalvevikDayView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ZalvevikDayView1.MouseDown
		If e.Button = Windows.Forms.MouseButtons.Right Then
			' A negative result means the click hit no appointment; the menu is swapped here,
			' before the control shows it for the right-click.
			If ZalvevikDayView1.AppointmentAt(e.X, e.Y) < 0 Then
				ZalvevikDayView1.ContextMenu = ContextMenuBlank
			Else
				ZalvevikDayView1.ContextMenu = ContextMenuAppointment
			End If
		End If
	End Sub

	Private Sub EditAppointment(ByVal intAppt2EditIndex As Integer)
		Dim f As New FormAppointmentDetail
		Dim dvAppt2Edit As New Zalvevik.PIM.zalvevikAppointmentItem

		dvAppt2Edit = ZalvevikDayView1.Appointments.Item(intAppt2EditIndex)
		f.DateTimePickerStartDate.Value = dvAppt2Edit.Start
		f.DateTimePickerStartTime.Value = dvAppt2Edit.Start
		f.DateTimePickerEndDate.Value = dvAppt2Edit.End
		f.DateTimePickerEndTime.Value = dvAppt2Edit.End
		f.CheckBoxAllDay.Checked = dvAppt2Edit.AllDayEvent
		f.TextBoxSubject.Text = dvAppt2Edit.Text
		' Val turns an empty or non-numeric ID into 0, so appointments without a contact or
		' location reach the detail form as 0.
		f.intContactIDStart = CInt(Val(dvAppt2Edit.ContactID))
		f.intLocationIDStart = CInt(Val(dvAppt2Edit.LocationID))

		intAppointment2Edit = intAppt2EditIndex
		' Clears the view's selection before the modal dialog opens; the dialog is disposed as
		' soon as it closes.
		ZalvevikDayView1.SelectedAppointment = -1
		f.ShowDialog(Me)
		f.Dispose()
	End Sub

	Private Sub ZalvevikDayView1_BeforeAppointmentAdd(ByVal sender As Object, ByVal e As Zalvevik.WinControl.DayView.BeforeAppointmentAddEventArgs) Handles ZalvevikDayView1.BeforeAppointmentAdd
		'New appointment created
		Dim intNewApptID As Integer
		Dim dtNewAppt_Start As Date = e.Appointment.Start
		Dim dtNewAppt_End As Date = e.Appointment.End
		'Create record in Appointments Table
		cmdString = "INSERT INTO Appointments (StartDateTime, EndDateTime) VALUES (" _
				& Date2Parameter(dtNewAppt_Start) & ", " _
				& Date2Parameter(dtNewAppt_End) & ")"
		odbCommand.CommandText = cmdString
		odbCommand.Connection = odbConn
		odbCommand.ExecuteNonQuery()

		'Get unique ID number of new appointment
		cmdString = "SELECT @@IDENTITY"
		odbCommand.CommandText = cmdString
		intNewApptID = CInt(odbCommand.ExecuteScalar())
		' Storing the new ID on the item before it is added lets later updates and deletes, which
		' key on EntryID, find this row.
		e.Appointment.RecordID = intNewApptID
		e.Appointment.EntryID = intNewApptID.ToString
	End Sub

	Private Sub ButtonInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonInfo.Click
		If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\zalvevikDayViewDataBinding.htm") Then
			' Opens the HTML file with whatever program the shell associates with it.
			System.Diagnostics.Process.Start(Application.StartupPath & "\zalvevikDayViewDataBinding.htm")
		Else
			MessageBox.Show("Unable to find zalvevikDayViewDataBinding.htm", "zalvevik CalendarTools for .NET Info", MessageBoxButtons.OK)
		End If
	End Sub

	Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
		'set focus so text box appears blue
		ButtonInfo.Select()
	End Sub
End Class
