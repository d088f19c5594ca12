' Demo form whose controls drive the month calendar ZalvevikMonth1 while PropertyGrid1 edits the
' same object, so settings can change from either side. Load gives the calendar today's date and
' fills the option combos. Each format button adds one zalvevikDayFormat covering fixed days of
' the displayed month, then disables itself until btnClear empties DayFormats. btnAddApp and
' btnClearApp manage Appointments in the same way. The check boxes, combos and radio buttons copy
' their state into the matching calendar property.
Imports Zalvevik
Imports Zalvevik.PIM
''' <summary>
''' Demo form where the tabs drive ZalvevikMonth1 and the Properties tab edits it directly through
''' PropertyGrid1.
''' </summary>
Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Application.EnableVisualStyles()

    End Sub

#End Region

    ''' <summary>
    ''' The date is set before PropertyGrid1 receives the control, so the grid first shows today's
    ''' date.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ZalvevikMonth1.Date = Date.Now
        PropertyGrid1.SelectedObject = ZalvevikMonth1

        ' The order of Items.Add calls fixes the index-to-value mapping used by the
        ' SelectedIndexChanged handlers below; reordering them without changing those handlers
        ' would apply the wrong enum values.
        cmbWeekNum.Items.Add("None")
        cmbWeekNum.Items.Add("Left")
        cmbWeekNum.Items.Add("Right")
        ' SelectedIndex moves from -1 to a valid index here, so SelectedIndexChanged fires and
        ' pushes the initial choice to the calendar. For example, cmbTitleType at index 1 applies
        ' Split.
        cmbWeekNum.SelectedIndex = 0

        cmbTitleType.Items.Add("Full")
        cmbTitleType.Items.Add("Split")
        cmbTitleType.SelectedIndex = 1

        cmbBtnType.Items.Add("None")
        cmbBtnType.Items.Add("Solid")
        cmbBtnType.SelectedIndex = 1
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The range is built from the calendar's current year and month, so the formatting lands on
    ''' whichever month is selected at click time. If the user later navigates, the range stays in
    ''' the earlier month.
    ''' </summary>
    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click
        Dim df As New zalvevikDayFormat
        Dim d As Date = ZalvevikMonth1.Date

        ' Days 2 to 6 are the five dates the label announces.
        df.Start = New Date(d.Year, d.Month, 2)
        df.End = New Date(d.Year, d.Month, 6)

        lblAction.Text = "There should now be 5 dates in the top part of the control containing a custom colors and fill types."

        df.BackColor = Color.PaleTurquoise
        df.BackColorTo = Color.MediumOrchid
        df.FillType = enumFillType.Horizontal

        df.ForeColor = Color.White
        df.Text = "Colors"

        ZalvevikMonth1.DayFormats.Add(df)
        ' Disabling the button stops repeated clicks from stacking duplicate formats over the same
        ' range; btnClear re-enables it.
        btnColor.Enabled = False

    End Sub

    ''' <summary>
    ''' Clearing DayFormats removes all four kinds of format at once, so all four add buttons are
    ''' re-enabled together.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ZalvevikMonth1.DayFormats.Clear()
        btnText.Enabled = True
        btnColor.Enabled = True
        btnImages.Enabled = True
        btnDisable.Enabled = True
        lblAction.Text = ""
    End Sub

    ''' <summary>
    ''' The font is taken from lblFont, so the demo font can be changed by editing that label in the
    ''' designer.
    ''' </summary>
    Private Sub btnText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnText.Click
        Dim df As New zalvevikDayFormat
        Dim d As Date = ZalvevikMonth1.Date

        df.Start = New Date(d.Year, d.Month, 8)
        df.End = New Date(d.Year, d.Month, 11)

        lblAction.Text = "Some dates in the middle of the calendar should now contain some new text with a custom font."

        df.Text = "My Text"
        df.Font = lblFont.Font
        df.ForeColor = Color.DarkRed

        ZalvevikMonth1.DayFormats.Add(df)
        btnText.Enabled = False

    End Sub

    ''' <summary>
    ''' Enabled = False on the format is what prevents the 21st to 23rd from being selected; the
    ''' ControlLight back color only provides the grayed look.
    ''' </summary>
    Private Sub btnDisable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisable.Click
        Dim df As New zalvevikDayFormat
        Dim d As Date = ZalvevikMonth1.Date

        df.Start = New Date(d.Year, d.Month, 21)
        df.End = New Date(d.Year, d.Month, 23)

        lblAction.Text = "There should now be 3 days disabled (grayed out) near the bottom the calendar. You will no longer be able to click and select these dates."

        df.BackColor = SystemColors.ControlLight
        df.Enabled = False

        ZalvevikMonth1.DayFormats.Add(df)
        btnDisable.Enabled = False
    End Sub

    ''' <summary>
    ''' Day 28 is the highest day that exists in every month, so this range never throws for
    ''' February.
    ''' </summary>
    Private Sub btnImages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImages.Click
        Dim df As New zalvevikDayFormat
        Dim d As Date = ZalvevikMonth1.Date

        df.Start = New Date(d.Year, d.Month, 25)
        df.End = New Date(d.Year, d.Month, 28)

        lblAction.Text = "There should now be 4 dates near the bottom of the control containing a custom image."

        df.Image = -2
        ZalvevikMonth1.DayFormats.Add(df)
        btnImages.Enabled = False
    End Sub

    Private Sub optSorted_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSorted.CheckedChanged
        ZalvevikMonth1.AppointmentFormat = Zalvevik.WinControl.Month.enumAppointmentFormat.Sorted
    End Sub

    Private Sub optStacked_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optStacked.CheckedChanged
        ZalvevikMonth1.AppointmentFormat = Zalvevik.WinControl.Month.enumAppointmentFormat.Stacked
    End Sub

    ''' <summary>
    ''' This adds three appointments in the current month and then disables the button until
    ''' btnClearApp clears the collection.
    ''' </summary>
    Private Sub btnAddApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddApp.Click
        Dim app As New zalvevikAppointmentItem
        Dim d As Date = ZalvevikMonth1.Date

        app.Start = New Date(d.Year, d.Month, 6)
        app.End = New Date(d.Year, d.Month, 18)
        app.Text = "Holidays"
        ZalvevikMonth1.Appointments.Add(app)

        ' This range (7 to 11) lies inside the first one (6 to 18), so there are overlapping items
        ' for the Sorted and Stacked formats chosen by optSorted and optStacked to arrange.
        app = New zalvevikAppointmentItem
        app.Start = New Date(d.Year, d.Month, 7)
        app.End = New Date(d.Year, d.Month, 11)
        app.Text = "My Second Appointment"
        app.BackColor = Color.Khaki
        app.ForeColor = Color.Indigo
        ZalvevikMonth1.Appointments.Add(app)

        app = New zalvevikAppointmentItem
        app.Start = New Date(d.Year, d.Month, 22)
        app.End = New Date(d.Year, d.Month, 24)
        app.Text = "Inventory"
        app.BackColor = Color.Lavender
        app.ForeColor = Color.Brown
        ZalvevikMonth1.Appointments.Add(app)
        btnAddApp.Enabled = False

        lblEditApp.Text = "The control provides a default Appointment Dialog in order to edit the appointments. Double click on an appointment to invoke the dialog."

    End Sub

    Private Sub btnClearApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearApp.Click
        btnAddApp.Enabled = True
        ZalvevikMonth1.Appointments.Clear()
        lblEditApp.Text = ""
    End Sub

    ''' <summary>
    ''' FillDates follows the check box directly on every change.
    ''' </summary>
    Private Sub chkFillDates_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFillDates.CheckedChanged
        ZalvevikMonth1.FillDates = chkFillDates.Checked
    End Sub

    ''' <summary>
    ''' Indexes 0, 1 and 2 match the None, Left and Right items added in Form1_Load.
    ''' </summary>
    Private Sub cmbWeekNum_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWeekNum.SelectedIndexChanged
        If cmbWeekNum.SelectedIndex = 0 Then
            ZalvevikMonth1.WeekNumAlign = Zalvevik.WinControl.Month.enumWeekNumbersPosition.None
        ElseIf cmbWeekNum.SelectedIndex = 1 Then
            ZalvevikMonth1.WeekNumAlign = Zalvevik.WinControl.Month.enumWeekNumbersPosition.Left
        ElseIf cmbWeekNum.SelectedIndex = 2 Then
            ZalvevikMonth1.WeekNumAlign = Zalvevik.WinControl.Month.enumWeekNumbersPosition.Right
        End If
    End Sub

    Private Sub cmbTitleType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTitleType.SelectedIndexChanged
        If cmbTitleType.SelectedIndex = 0 Then
            ZalvevikMonth1.TitleType = Zalvevik.WinControl.Month.enumTitleType.Full
        ElseIf cmbTitleType.SelectedIndex = 1 Then
            ZalvevikMonth1.TitleType = Zalvevik.WinControl.Month.enumTitleType.Split
        End If
    End Sub

    ''' <summary>
    ''' Checked selects Multiple; unchecked returns to Single.
    ''' </summary>
    Private Sub chkMulti_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMulti.CheckedChanged
        If chkMulti.Checked Then
            ZalvevikMonth1.SelectedMode = enumSelectedMode.Multiple
        Else
            ZalvevikMonth1.SelectedMode = enumSelectedMode.Single
        End If
    End Sub

    ''' <summary>
    ''' Index 0 is None and index 1 is Solid, matching the Load order. Load selects index 1, so
    ''' arrows start Solid.
    ''' </summary>
    Private Sub cmbBtnType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBtnType.SelectedIndexChanged
        If cmbBtnType.SelectedIndex = 0 Then
            ZalvevikMonth1.ButtonType = enumArrowType.None
        ElseIf cmbBtnType.SelectedIndex = 1 Then
            ZalvevikMonth1.ButtonType = enumArrowType.Solid
        End If
    End Sub
End Class
