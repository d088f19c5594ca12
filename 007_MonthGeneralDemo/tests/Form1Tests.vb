Imports MonthGeneralDemo
Imports Zalvevik
Imports Zalvevik.PIM
Imports Zalvevik.WinControl.Month

Public Class Form1Tests

    ' The form the start opens, shown so that Form1_Load runs.
    Private Shared Function Start() As Form1
        Dim f As New Form1
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Selects the second tab first: PerformClick does nothing unless the button can be selected,
    ''' and buttons on a hidden tab page are not visible. Returns the last entry of DayFormats, so
    ''' it depends on each button appending its format.
    ''' </summary>
    Private Shared Function Click(ByVal f As Form1, ByVal b As Button) As zalvevikDayFormat
        f.TabControl1.SelectedTab = f.TabPage2
        b.PerformClick()
        ' Each day-format button disables itself after one use, so every format is added at most
        ' once.
        Assert.False(b.Enabled)
        Return f.ZalvevikMonth1.DayFormats(f.ZalvevikMonth1.DayFormats.Count - 1)
    End Function

    <Fact>
    Public Sub StartShowsThisMonthWithSplitTitleAndSolidButtons()
        Dim f = Start()
        ' Only the month is compared, so the test does not depend on the day or year shown.
        Assert.Equal(Today.Month, f.ZalvevikMonth1.Date.Month)
        Assert.Equal(enumTitleType.Split, f.ZalvevikMonth1.TitleType)
        Assert.Equal(enumArrowType.Solid, f.ZalvevikMonth1.ButtonType)
        Assert.Equal(enumWeekNumbersPosition.None, f.ZalvevikMonth1.WeekNumAlign)
        ' The property grid edits the month control directly, so its changes reach the same object
        ' that the form's own controls change.
        Assert.Same(f.ZalvevikMonth1, f.PropertyGrid1.SelectedObject)
        f.Close()
    End Sub

    <Fact>
    Public Sub MajorPropertiesChangeTheView()
        Dim f = Start()
        Dim m = f.ZalvevikMonth1
        f.chkFillDates.Checked = True
        Assert.True(m.FillDates)
        ' Each combo index maps to one position: index 1 gives Left and index 2 gives Right.
        f.cmbWeekNum.SelectedIndex = 1
        Assert.Equal(enumWeekNumbersPosition.Left, m.WeekNumAlign)
        f.cmbWeekNum.SelectedIndex = 2
        Assert.Equal(enumWeekNumbersPosition.Right, m.WeekNumAlign)
        f.cmbTitleType.SelectedIndex = 0
        Assert.Equal(enumTitleType.Full, m.TitleType)
        f.chkMulti.Checked = True
        Assert.Equal(enumSelectedMode.Multiple, m.SelectedMode)
        f.chkMulti.Checked = False
        Assert.Equal(enumSelectedMode.Single, m.SelectedMode)
        f.cmbBtnType.SelectedIndex = 0
        Assert.Equal(enumArrowType.None, m.ButtonType)
        f.Close()
    End Sub

    <Fact>
    Public Sub DayFormatButtonsPaintTheDatesTheirMessagesPromiseAndClearRemovesThem()
        Dim f = Start()
        Dim m = f.ZalvevikMonth1
        Dim d = m.Date
        Dim df = Click(f, f.btnColor)
        ' btnColor spans days 2 to 6 of the shown month. For example, if March is shown, the span
        ' is March 2 to March 6.
        Assert.Equal({New Date(d.Year, d.Month, 2), New Date(d.Year, d.Month, 6)}, {df.Start, df.End})
        Assert.Equal(New Date(d.Year, d.Month, 8), Click(f, f.btnText).Start)
        Assert.Equal(-2, Click(f, f.btnImages).Image)
        df = Click(f, f.btnDisable)
        Dim rc = m.DayRect(df.Start)
        ' Clicks 5 pixels inside the cell of the disabled range's first day. That day must stay
        ' unselected.
        m.ClickAt(rc.X + 5, rc.Y + 5, Keys.None)
        Assert.False(m.IsSelected(df.Start))
        f.btnClear.PerformClick()
        Assert.Equal(0, m.DayFormats.Count)
        ' Clear must re-enable all four buttons. The non-short-circuit And reads every operand.
        Assert.True(f.btnColor.Enabled And f.btnImages.Enabled And f.btnText.Enabled And f.btnDisable.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub AddAppointmentsSortedStackedAndClear()
        Dim f = Start()
        Dim m = f.ZalvevikMonth1
        f.TabControl1.SelectedTab = f.TabPage3
        f.btnAddApp.PerformClick()
        ' The three appointments are added in this order, and the later format changes leave that
        ' order as it is.
        Assert.Equal({"Holidays", "My Second Appointment", "Inventory"}, {m.Appointments(0).Text, m.Appointments(1).Text, m.Appointments(2).Text})
        f.optStacked.Checked = True
        Assert.Equal(enumAppointmentFormat.Stacked, m.AppointmentFormat)
        f.optSorted.Checked = True
        Assert.Equal(enumAppointmentFormat.Sorted, m.AppointmentFormat)
        f.btnClearApp.PerformClick()
        Assert.Equal(0, m.Appointments.Count)
        Assert.True(f.btnAddApp.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub DoubleClickOpensTheDialogAndTheEditShows()
        Dim f = Start()
        Dim m = f.ZalvevikMonth1
        f.TabControl1.SelectedTab = f.TabPage3
        f.btnAddApp.PerformClick()
        Dim rc = m.DayRect(m.Appointments(2).Start)
        ' A modal dialog blocks DoubleClickAt until it closes. Timer ticks run on the UI thread
        ' inside the dialog's message loop, so this handler can fill the dialog and press OK.
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each dlg As Form In Application.OpenForms
                                   If TypeOf dlg Is zalvevikAppointmentDialog Then
                                       t.Stop()
                                       ' Controls("name") finds only direct children of the dialog
                                       ' by name.
                                       dlg.Controls("txtSubject").Text = "Edited"
                                       CType(dlg.Controls("btnOK"), Button).PerformClick()
                                       Return
                                   End If
                               Next
                           End Sub
        t.Start()
        ' Moves down one line of the control's font plus 10 pixels below the cell top, to reach
        ' the appointment rather than the day number.
        m.DoubleClickAt(rc.X + 5, rc.Y + m.Font.Height + 10)
        Assert.Equal("Edited", m.Appointments(2).Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub ExitClosesTheForm()
        Dim f = Start()
        ' Closing a form shown modelessly disposes it, so IsDisposed proves that Button1 closed
        ' the form.
        f.Button1.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

End Class
