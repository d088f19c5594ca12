Imports zalvevikCalendarDataBinding
Imports Zalvevik.PIM
Imports Zalvevik.WinControl.Calendar

''' <summary>
''' Has the same setup as the DayView facts, against the calendar demo's file. Each fact gets a
''' fresh database, built by sqlite3 from DayViewDemo.sql, and a newly shown FormMain, which is
''' disposed afterwards.
''' </summary>
Public Class FormMainTests
    Implements IDisposable

    Private m_f As FormMain

    ' A fresh database from the script, where the program looks for it.
    Public Sub New()
        Dim db = IO.Path.Combine(Application.StartupPath, "CTdotNetDemoData.mdb")
        Dim sql = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(FormMainTests).Assembly.Location), "DayViewDemo.sql")
        IO.File.Delete(db)
        Process.Start(New ProcessStartInfo("sqlite3", """" & db & """ "".read '" & sql & "'""") With {.UseShellExecute = False}).WaitForExit()
        m_f = Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_f.Dispose()
    End Sub

    ' FormMain as Main builds it, painted once so that FirstDraw loads the data.
    Private Shared Function Start() As FormMain
        Dim f As New FormMain
        f.Show()
        ' Refresh paints at once instead of waiting for the message loop, so the data is in place
        ' before Start returns.
        f.ZalvevikCalendar1.Refresh()
        Return f
    End Function

    ''' <summary>
    ''' Returns the new calendar, so a fact can chain a read straight after the restart.
    ''' </summary>
    Private Function Restart() As zalvevikCalendar
        m_f.Dispose()
        m_f = Start()
        Return Cal
    End Function

    ' Runs SQL on the program's database with sqlite3.
    Private Shared Sub Sql(ByVal text As String)
        ' The SQL is wrapped in double quotes on the command line, so it must not contain any.
        Process.Start(New ProcessStartInfo("sqlite3", """" & IO.Path.Combine(Application.StartupPath, "CTdotNetDemoData.mdb") & """ """ & text & """") With {.UseShellExecute = False}).WaitForExit()
    End Sub

    Private ReadOnly Property Cal As zalvevikCalendar
        Get
            Return m_f.ZalvevikCalendar1
        End Get
    End Property

    Private Function Find(ByVal id As String) As zalvevikAppointmentItem
        For Each a As zalvevikAppointmentItem In Cal.Appointments
            If a.EntryID = id Then Return a
        Next
        Return Nothing
    End Function

    ' A point on bar line n of today's appointments.
    Private Function OnToday(ByVal n As Integer) As Point
        Dim rc = Cal.DayRect(Today)
        ' Across, the point is the cell's centre. Down, it is the date text height plus 2, then n
        ' steps of AppointmentHeight + 1, then half a bar. With a 13-pixel date font, 14-pixel
        ' bars and n = 1, that gives 13 + 2 + 15 + 7 = 37 pixels below the top of the cell.
        Return New Point(rc.X + rc.Width \ 2, rc.Y + Cal.DateFont.Height + 2 + n * (Cal.AppointmentHeight + 1) + Cal.AppointmentHeight \ 2)
    End Function

    Private Sub Mouse(ByVal strMethod As String, ByVal b As MouseButtons, ByVal pt As Point)
        ' strMethod names a protected Control method, such as OnMouseMove or OnMouseDown, which is
        ' called on the calendar by reflection.
        GetType(Control).GetMethod(strMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Cal, {New MouseEventArgs(b, 1, pt.X, pt.Y, 0)})
    End Sub

    ' Acts on the next form shown modally over FormMain.
    Private Shared Sub WhenShown(ByVal act As Action(Of Form))
        ' Polls every 100 ms on the UI thread while a modal dialog blocks the test, and disposes
        ' itself before acting so the action runs once; set it up before the click that opens the
        ' dialog.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each frm As Form In Application.OpenForms
                                   If Not TypeOf frm Is FormMain AndAlso frm.Visible Then
                                       t.Dispose()
                                       act(frm)
                                       Return
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    <Fact>
    Public Sub FirstDrawLoadsThisMonthsAppointmentsMovedToToday()
        ' DateStart is the 1st of this month: on the 17th, AddDays(1 - 17) goes back 16 days.
        Assert.Equal(Today.AddDays(1 - Today.Day), Cal.DateStart)
        Assert.Equal(Today, Cal.Date)
        Assert.Equal({10, 4, 4}, {Cal.Appointments.Count, Cal.Contacts.Count, Cal.Locations.Count})
        Assert.Equal(Today.AddHours(9), Find("1").Start)
        Assert.Equal("Baker", Cal.Contacts(0).LastName)
        ' Rows on the first and the last day shown load; one on the day after does not.
        Dim rows = String.Join(", ", Array.ConvertAll({Cal.DateStart, Cal.DateEnd, Cal.DateEnd.AddDays(1)}, Function(d) "('" & d.ToString("yyyy-MM-dd") & " 09:00:00', '" & d.ToString("yyyy-MM-dd") & " 10:00:00')"))
        ' Three value pairs are inserted, each from 09:00 to 10:00; after the restart 10 + 2 = 12
        ' appointments are loaded.
        Sql("INSERT INTO Appointments (StartDateTime, EndDateTime) VALUES " & rows)
        Assert.Equal(12, Restart().Appointments.Count)
        ' Rows a day behind and a stamp of yesterday late in the day: a start moves the rows on to
        ' today and stamps today, so a second start moves nothing.
        Sql("UPDATE Appointments SET StartDateTime = datetime(StartDateTime, '-1 day'), EndDateTime = datetime(EndDateTime, '-1 day'); UPDATE System SET DataBaseDate = '" & Today.AddMinutes(-1).ToString("yyyy-MM-dd HH:mm:ss") & "'")
        Restart()
        Assert.Equal(Today.AddHours(9), Find("1").Start)
        Restart()
        Assert.Equal(Today.AddHours(9), Find("1").Start)
    End Sub

    <Fact>
    Public Sub ToggleSwitchesWeekAndMonthView()
        m_f.ButtonToggleView.PerformClick()
        Assert.Equal(enumViewType.WeekView, Cal.ViewType)
        Assert.Equal("Monthly View", m_f.ButtonToggleView.Text)
        ' In the week view today's row is the first row shown, and the button names the view it
        ' will switch to.
        Assert.Equal(Cal.DayRect(Today).Y, Cal.DayRect(Cal.FirstDate).Y)
        m_f.ButtonToggleView.PerformClick()
        Assert.Equal(enumViewType.MonthView, Cal.ViewType)
        Assert.Equal("Weekly View", m_f.ButtonToggleView.Text)
        ' Back in the month view, the selected date is the first of the month.
        Assert.Equal(Cal.DateStart, Cal.Date)
    End Sub

    <Fact>
    Public Sub HoverShowsTimeLocationContactAndText()
        Mouse("OnMouseMove", MouseButtons.None, OnToday(1))
        ' Bar 1 of today is appointment 2. The tip gives its time span, location, contact as last
        ' name then first name, and text, one per line. A point near the top-left corner, off
        ' every bar, gives an empty tip.
        Assert.Equal(Today.AddHours(13.5).ToShortTimeString & " - " & Today.AddHours(15).ToShortTimeString & vbCrLf & _
            "Conference Room A" & vbCrLf & "Hughes, Tom" & vbCrLf & "Budget review", m_f.ToolTipCalendar.GetToolTip(Cal))
        Mouse("OnMouseMove", MouseButtons.None, New Point(2, 2))
        Assert.Equal("", m_f.ToolTipCalendar.GetToolTip(Cal))
    End Sub

    <Fact>
    Public Sub DoubleClickEditIsSaved()
        Dim shown As String = Nothing
        WhenShown(Sub(frm)
                      Dim d = CType(frm, FormAppointmentDetail)
                      shown = d.TextBoxSubject.Text & "/" & d.ComboBoxContact.Text & "/" & d.ComboBoxLocation.Text & "/" & d.DateTimePickerStartTime.Value.TimeOfDay.ToString
                      d.TextBoxSubject.Text = "Budget sign-off"
                      d.ComboBoxLocation.SelectedIndex = 0
                      d.ButtonOK.PerformClick()
                  End Sub)
        ' The double click opens the detail form modally; the timer set up above fills it in and
        ' presses OK before this call returns.
        Cal.DoubleClickAt(OnToday(1).X, OnToday(1).Y)
        Assert.Equal("Budget review/Tom Hughes/Conference Room A/13:30:00", shown)
        Assert.Equal("Budget sign-off", Cal.Appointments(1).Text)
        Restart()
        ' Choosing (none) saves location id 0, while contact id 2 is kept.
        Assert.Equal({"Budget sign-off", "0", "2"}, {Find("2").Text, Find("2").LocationID, Find("2").ContactID})
    End Sub

    <Fact>
    Public Sub AddNewAppointmentIsInsertedAndShown()
        Dim rc = Cal.DayRect(Cal.DateStart)
        ' The pointer first moves to a spot near the top-left of the first day's cell, above any
        ' bar, and then the right button is pressed there. The calendar offers the menu for empty
        ' space.
        Mouse("OnMouseMove", MouseButtons.None, New Point(rc.X + 4, rc.Y + 2))
        Mouse("OnMouseDown", MouseButtons.Right, New Point(rc.X + 4, rc.Y + 2))
        Assert.Same(m_f.ContextMenuNoAppointment, Cal.ContextMenu)
        WhenShown(Sub(frm)
                      Dim d = CType(frm, FormAppointmentDetail)
                      d.TextBoxSubject.Text = "Dentist"
                      ' Contact entry 3 is the third of the control's contacts, since entry 0 is
                      ' (none); it is saved as contact id 3.
                      d.ComboBoxContact.SelectedIndex = 3
                      d.ButtonOK.PerformClick()
                  End Sub)
        m_f.MenuItemAddNewAppointment.PerformClick()
        Assert.Equal({"11", "Dentist"}, {Cal.Appointments(10).EntryID, Cal.Appointments(10).Text})
        ' The identity read back after the insert becomes RecordID and, as text, EntryID.
        Assert.Equal(11, Cal.Appointments(10).RecordID)
        Restart()
        Assert.Equal({"Dentist", "3", "0"}, {Find("11").Text, Find("11").ContactID, Find("11").LocationID})
        ' The new appointment lands on the day that was right-clicked.
        Assert.Equal(Cal.DateStart, Find("11").Start.Date)
    End Sub

    <Fact>
    Public Sub DeleteAsksThenRemovesTheAppointmentForGood()
        ' Bar 0 of today is appointment 1. After the confirmation it is gone from the calendar,
        ' and after a restart it is gone from the database too.
        Mouse("OnMouseMove", MouseButtons.None, OnToday(0))
        Mouse("OnMouseDown", MouseButtons.Right, OnToday(0))
        Assert.Same(m_f.ContextMenuAppointment, Cal.ContextMenu)
        WhenShown(Sub(frm)
                      For Each c As Control In frm.Controls
                          If c.Text.Replace("&", "") = "Yes" Then CType(c, Button).PerformClick()
                      Next
                  End Sub)
        m_f.MenuItemAppointmentDelete.PerformClick()
        Assert.Equal(9, Cal.Appointments.Count)
        Restart()
        Assert.Null(Find("1"))
        Assert.Equal(9, Cal.Appointments.Count)
    End Sub
End Class
