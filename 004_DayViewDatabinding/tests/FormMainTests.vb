Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports Xunit
Imports Zalvevik.PIM
Imports Zalvevik.WinControl.DayView

''' <summary>
''' Runs FormMain against a real database file. xUnit builds a new instance for each fact, so each
''' fact starts from a freshly scripted database and a newly shown form.
''' </summary>
Public Class FormMainTests
	Implements IDisposable

	Private frm As FormMain

	' A fresh database from the script, where the program looks for it.
	Public Sub New()
		Dim strDb As String = Path.Combine(Application.StartupPath, "DayViewDemo.mdb")
		Dim strSql As String = Path.Combine(Path.GetDirectoryName(GetType(FormMainTests).Assembly.Location), "DayViewDemo.sql")
		File.Delete(strDb)
		Dim psi As New ProcessStartInfo("sqlite3", """" & strDb & """ "".read '" & strSql & "'""")
		psi.UseShellExecute = False
		' Waits for sqlite3 to finish, so the form never opens a half-built file.
		Process.Start(psi).WaitForExit()
		frm = Open()
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		frm.Dispose()
	End Sub

	' FormMain as the start makes it: its Load opens the database and loads the view.
	Private Shared Function Open() As FormMain
		Dim f As New FormMain
		f.Show()
		Return f
	End Function

	Private Sub Restart()
		' Disposing the form and opening a new one makes it read everything back from the
		' database, so asserts after a restart check what was saved, not what is in memory.
		frm.Dispose()
		frm = Open()
	End Sub

	Private ReadOnly Property View As zalvevikDayView
		Get
			Return frm.ZalvevikDayView1
		End Get
	End Property

	Private Function Find(ByVal strID As String) As zalvevikAppointmentItem
		For Each item As zalvevikAppointmentItem In View.Appointments
			If item.EntryID = strID Then Return item
		Next
		Return Nothing
	End Function

	' A point a little inside the slot of the date and time.
	Private Function At(ByVal dt As Date, ByVal dy As Integer) As Point
		Dim pt As Point = View.PointOf(dt)
		pt.Offset(10, dy)
		Return pt
	End Function

	Private Shared Sub CallOn(ByVal ctl As Control, ByVal strMethod As String, ByVal e As EventArgs)
		' Invokes a protected one-argument Control method by name, such as OnMouseDown or
		' OnKeyDown, so the control runs its own handling as if real input had arrived.
		GetType(Control).GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {e})
	End Sub

	Private Sub Mouse(ByVal strEvent As String, ByVal btn As MouseButtons, ByVal pt As Point)
		CallOn(View, "OnMouse" & strEvent, New MouseEventArgs(btn, 1, pt.X, pt.Y, 0))
	End Sub

	Private Sub Drag(ByVal ptFrom As Point, ByVal ptTo As Point)
		' There is one move between press and release, so the control sees the whole distance in a
		' single step.
		Mouse("Down", MouseButtons.Left, ptFrom)
		Mouse("Move", MouseButtons.Left, ptTo)
		Mouse("Up", MouseButtons.Left, ptTo)
	End Sub

	' Acts on the next form shown modally over FormMain.
	Private Shared Sub WhenShown(ByVal act As Action(Of Form))
		' A modal dialog blocks the test until it closes. This timer ticks on the UI thread while
		' the dialog runs, hands the first visible form other than FormMain to act, and disposes
		' itself first, so act runs once. Callers set it up before the click that opens the
		' dialog.
		Dim tmr As New Timer
		tmr.Interval = 100
		AddHandler tmr.Tick, Sub()
								 For Each f As Form In Application.OpenForms
									 If Not TypeOf f Is FormMain AndAlso f.Visible Then
										 tmr.Dispose()
										 act(f)
										 Return
									 End If
								 Next
							 End Sub
		tmr.Start()
	End Sub

	<Fact>
	Public Sub LoadShowsTheSeededWeekFromToday()
		Assert.Equal(10, View.Appointments.Count)
		Assert.Equal(4, View.Contacts.Count)
		Assert.Equal(4, View.Locations.Count)
		Assert.Equal(Today.AddHours(9), Find("1").Start)
		' A row two weeks from today is outside the week the view loads.
		Dim strDay As String = Today.AddDays(14).ToString("yyyy-MM-dd")
		Dim psi As New ProcessStartInfo("sqlite3", """" & Path.Combine(Application.StartupPath, "DayViewDemo.mdb") & """ ""INSERT INTO Appointments (StartDateTime, EndDateTime) VALUES ('" & strDay & " 09:00:00', '" & strDay & " 10:00:00')""")
		psi.UseShellExecute = False
		Process.Start(psi).WaitForExit()
		Restart()
		' The count is still 10 after the restart, so the extra row is not loaded.
		Assert.Equal(10, View.Appointments.Count)
		' Rows a day behind and a stamp of yesterday late in the day: a start moves the rows on to
		' today and stamps today, so a second start moves nothing.
		psi.Arguments = """" & Path.Combine(Application.StartupPath, "DayViewDemo.mdb") & """ ""UPDATE Appointments SET StartDateTime = datetime(StartDateTime, '-1 day'), EndDateTime = datetime(EndDateTime, '-1 day'); UPDATE System SET DataBaseDate = '" & Today.AddMinutes(-1).ToString("yyyy-MM-dd HH:mm:ss") & "'"""
		Process.Start(psi).WaitForExit()
		Restart()
		Assert.Equal(Today.AddHours(9), Find("1").Start)
		Restart()
		Assert.Equal(Today.AddHours(9), Find("1").Start)
	End Sub

	<Fact>
	Public Sub MoveAndResizeAreSaved()
		Dim dt As Date = Today.AddHours(9)
		' Grabs 15 minutes into appointment 1's 9:00 slot and drops it 1 day and 75 minutes later.
		' That is a shift of 1 day and 60 minutes, so the start becomes 10:00 the next day.
		Drag(At(dt.AddMinutes(15), 0), At(dt.AddDays(1).AddMinutes(75), 0))
		' Then grabs one pixel above the 11:00 slot and drops three pixels into the 11:30 slot;
		' the saved end is 12:00.
		Drag(At(dt.AddDays(1).AddHours(2), -1), At(dt.AddDays(1).AddHours(2.5), 3))
		Restart()
		Assert.Equal(dt.AddDays(1).AddHours(1), Find("1").Start)
		Assert.Equal(dt.AddDays(1).AddHours(3), Find("1").End)
	End Sub

	<Fact>
	Public Sub NewAppointmentIsInsertedWithItsIdAndTypedText()
		Dim dt As Date = Today.AddDays(2).AddHours(12)
		' Dragging from noon to 12:30 two days ahead makes a new appointment at index 10 with
		' EntryID 11; its saved end is 13:00.
		Drag(At(dt, 3), At(dt.AddMinutes(30), 3))
		Assert.Equal("11", View.Appointments.Item(10).EntryID)
		' The in-place editor is expected at index 2 of the view's controls; Enter commits the
		' typed text.
		Dim txt As TextBox = CType(View.Controls(2), TextBox)
		txt.Text = "Dentist"
		CallOn(txt, "OnKeyDown", New KeyEventArgs(Keys.Enter))
		Restart()
		Assert.Equal("Dentist", Find("11").Text)
		Assert.Equal(dt.AddHours(1), Find("11").End)
	End Sub

	<Fact>
	Public Sub EditInTheDetailFormIsSaved()
		Dim strShown As String = Nothing
		WhenShown(Sub(f As Form)
					  Dim fd As FormAppointmentDetail = CType(f, FormAppointmentDetail)
					  strShown = fd.TextBoxSubject.Text & "/" & fd.ComboBoxContact.Text & "/" & fd.ComboBoxLocation.Text
					  fd.TextBoxSubject.Text = "Budget sign-off"
					  fd.ComboBoxLocation.SelectedIndex = 0
					  fd.ButtonOK.PerformClick()
				  End Sub)
		' The right press on appointment 2 picks it for the edit menu. WhenShown is set up before
		' the menu click, because that click blocks while the detail form is open.
		Mouse("Down", MouseButtons.Right, At(Find("2").Start, 3))
		frm.MenuItemEditAppointment.PerformClick()
		Assert.Equal("Budget review/Tom Hughes/Conference Room A", strShown)
		' Picking entry 0, (none), stores location id 0.
		Assert.Equal(0, frm.intAppointmentLocationID)
		Restart()
		Assert.Equal("Budget sign-off", Find("2").Text)
		Assert.Equal("0", Find("2").LocationID)
	End Sub

	<Fact>
	Public Sub DeleteAsksThenRemovesTheAppointmentForGood()
		Mouse("Down", MouseButtons.Right, At(Find("3").Start, 3))
		WhenShown(Sub(f As Form)
					  For Each ctl As Control In f.Controls
						  ' A button's text may carry a mnemonic ampersand, so it is dropped
						  ' before the comparison with Yes.
						  If ctl.Text.Replace("&", "") = "Yes" Then CType(ctl, Button).PerformClick()
					  Next
				  End Sub)
		frm.MenuItemDeleteAppointment.PerformClick()
		Restart()
		Assert.Null(Find("3"))
		Assert.Equal(9, View.Appointments.Count)
	End Sub
End Class
