Imports CalendarGeneralDemo
Imports Zalvevik
Imports Zalvevik.PIM
Imports Zalvevik.WinControl.Calendar

''' <summary>
''' Drives Form1 the way a user would, through its tabs, buttons, option buttons and lists, and
''' checks what each step leaves in ZalvevikCalendar1; every fact shows its own form and closes it
''' at the end.
''' </summary>
Public Class Form1Tests

    ' The form as Main builds it, shown so that Form1_Load runs.
    Private Shared Function Start() As Form1
        Dim f As New Form1
        f.Show()
        Return f
    End Function

    Private Shared Function RowStart(ByVal d As Date) As Date
        ' Start of the calendar row that holds d under the current culture: it steps back (day -
        ' first day of week + 7) Mod 7 days. With Monday first and d a Sunday, (0 - 1 + 7) Mod 7 =
        ' 6, so it goes back six days to Monday; the + 7 keeps the left side of Mod from going
        ' negative.
        Return d.Date.AddDays(-((d.DayOfWeek - Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek + 7) Mod 7))
    End Function

    ' The row (0 = first) that shows the date.
    Private Shared Function Row(ByVal f As Form1, ByVal d As Date) As Integer
        Dim cal = f.ZalvevikCalendar1
        ' Compares the top of d's cell with the tops of the cells 0, 7, ..., 35 days after
        ' FirstDate, one cell per row of the month view; the result is -1 when no row matches.
        Return Array.FindIndex({0, 1, 2, 3, 4, 5}, Function(k) cal.DayRect(cal.FirstDate.AddDays(7 * k)).Y = cal.DayRect(d).Y)
    End Function

    Private Shared Function Click(ByVal f As Form1, ByVal page As TabPage, ByVal b As Button) As zalvevikDayFormat
        f.TabControl1.SelectedTab = page
        b.PerformClick()
        ' Each day format button works once: its click disables it until the formats are cleared,
        ' and the format it added is the last one in DayFormats.
        Assert.False(b.Enabled)
        Return f.ZalvevikCalendar1.DayFormats(f.ZalvevikCalendar1.DayFormats.Count - 1)
    End Function

    <Fact>
    Public Sub StartShowsTheMonthViewFrom14DaysAgoToAYearAhead()
        Dim f = Start()
        Assert.Equal(enumViewType.Monthly, f.ZalvevikCalendar1.ViewType)
        ' The month view opens on the row that holds the date 14 days back; only the date part of
        ' DateEnd is compared.
        Assert.Equal(RowStart(Today.AddDays(-14)), f.ZalvevikCalendar1.FirstDate)
        Assert.Equal(Today.AddDays(365), f.ZalvevikCalendar1.DateEnd.Date)
        Assert.Equal(enumTipsType.NumericMMDDYY, f.ZalvevikCalendar1.TipsType)
        Assert.Same(f.ZalvevikCalendar1, f.PropertyGrid1.SelectedObject)
        f.Close()
    End Sub

    <Fact>
    Public Sub WeeklyShowsTodaysWeekFirstAndMonthlyGoesBack()
        Dim f = Start()
        f.optWeekly.Checked = True
        Assert.Equal(enumViewType.Weekly, f.ZalvevikCalendar1.ViewType)
        Assert.Equal(RowStart(Today), f.ZalvevikCalendar1.FirstDate)
        ' The weekly view shows one row only, so the point one pixel below today's cell holds no
        ' date, which DateAt reports as Date.MinValue.
        Assert.Equal(Date.MinValue, f.ZalvevikCalendar1.DateAt(f.ZalvevikCalendar1.DayRect(Today).X, f.ZalvevikCalendar1.DayRect(Today).Bottom + 1))
        f.optMonthly.Checked = True
        Assert.Equal(enumViewType.Monthly, f.ZalvevikCalendar1.ViewType)
        f.Close()
    End Sub

    <Fact>
    Public Sub DayFormatButtonsLandOnTheRowsTheirLabelsNameAndClearRemovesThem()
        Dim f = Start()
        Dim cal = f.ZalvevikCalendar1
        Dim df = Click(f, f.TabPage2, f.btnColor)
        ' btnColor's format covers five days of row 1. (End - Start).Days + 1 counts both ends, so
        ' a Monday to Friday span gives 4 + 1 = 5.
        Assert.Equal({1, 1, 5}, {Row(f, df.Start), Row(f, df.End), (df.End - df.Start).Days + 1})
        Assert.Equal(enumFillType.Gradient, df.FillType)
        df = Click(f, f.TabPage2, f.btnImages)
        Assert.Equal({2, 2, -2}, {Row(f, df.Start), Row(f, df.End), df.Image})
        df = Click(f, f.TabPage2, f.btnText)
        Assert.Equal({3, 12}, {Row(f, df.Start), CInt(df.Font.Size)})
        df = Click(f, f.TabPage2, f.btnDisable)
        Assert.Equal({3, 3}, {Row(f, df.Start), Row(f, df.End)})
        ' A click 5 pixels inside the disabled day must leave the selection on today and add no
        ' format.
        cal.ClickAt(cal.DayRect(df.Start).X + 5, cal.DayRect(df.Start).Y + 5)
        Assert.Equal(Today, cal.Date)
        Assert.Equal(4, cal.DayFormats.Count)
        ' Clearing empties DayFormats and enables all four format buttons again.
        f.btnClearFormats.PerformClick()
        Assert.Equal(0, cal.DayFormats.Count)
        Assert.True(f.btnColor.Enabled And f.btnImages.Enabled And f.btnText.Enabled And f.btnDisable.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub WeeklyFormatsLandOnTheDaysTheirLabelsName()
        Dim f = Start()
        f.optWeekly.Checked = True
        Dim first = f.ZalvevikCalendar1.FirstDate
        ' In the weekly view the same buttons aim at days counted from the row's first date, not
        ' at rows.
        Assert.Equal(first.AddDays(2), Click(f, f.TabPage2, f.btnColor).Start)
        Assert.Equal(first.AddDays(5), Click(f, f.TabPage2, f.btnImages).End)
        Assert.Equal(first, Click(f, f.TabPage2, f.btnText).Start)
        Assert.Equal(first.AddDays(4), Click(f, f.TabPage2, f.btnDisable).Start)
        f.Close()
    End Sub

    <Fact>
    Public Sub ToolTipsCheckAndTypeListSetTheCalendarTips()
        Dim f = Start()
        f.cmbTipsType.SelectedIndex = 0
        Assert.Equal(enumTipsType.Verbose, f.ZalvevikCalendar1.TipsType)
        f.cmbTipsType.SelectedIndex = 2
        Assert.Equal(enumTipsType.NumericDDMMYY, f.ZalvevikCalendar1.TipsType)
        f.chkTips.Checked = False
        Assert.False(f.ZalvevikCalendar1.TipsDisplay)
        Assert.False(f.cmbTipsType.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub AddAppointmentsSortedStackedAndClear()
        Dim f = Start()
        Dim cal = f.ZalvevikCalendar1
        f.TabControl1.SelectedTab = f.TabPage3
        f.btnAddApp.PerformClick()
        ' btnAddApp adds three appointments, and the first of them falls in row 1.
        Assert.Equal(3, cal.Appointments.Count)
        Assert.Equal(1, Row(f, cal.Appointments(0).Start))
        f.optStacked.Checked = True
        Assert.Equal(enumAppointmentFormat.Stacked, cal.AppointmentFormat)
        f.optSorted.Checked = True
        Assert.Equal(enumAppointmentFormat.Sorted, cal.AppointmentFormat)
        f.btnClearApp.PerformClick()
        Assert.Equal(0, cal.Appointments.Count)
        Assert.True(f.btnAddApp.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub DoubleClickOpensTheDialogAndTheEditShows()
        Dim f = Start()
        Dim cal = f.ZalvevikCalendar1
        f.TabControl1.SelectedTab = f.TabPage3
        f.btnAddApp.PerformClick()
        Dim rc = cal.DayRect(cal.Appointments(2).Start)
        ' DoubleClickAt shows the appointment dialog modally and does not return until the dialog
        ' closes. This timer ticks on the UI thread while the dialog runs, finds the dialog among
        ' the open forms, sets its subject and presses OK.
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each dlg As Form In Application.OpenForms
                                   If TypeOf dlg Is zalvevikAppointmentDialog Then
                                       t.Stop()
                                       dlg.Controls("txtSubject").Text = "Edited"
                                       CType(dlg.Controls("btnOK"), Button).PerformClick()
                                       Return
                                   End If
                               Next
                           End Sub
        t.Start()
        ' Aims below the date text and one bar further down, at the appointment listed at index 2.
        cal.DoubleClickAt(rc.X + 5, rc.Y + cal.DateFont.Height + 4 + cal.AppointmentHeight + 6)
        Assert.Equal("Edited", cal.Appointments(2).Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub ExitClosesTheForm()
        Dim f = Start()
        f.Button1.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

End Class
