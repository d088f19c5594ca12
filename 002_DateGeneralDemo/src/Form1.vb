' Demonstrates a calendar control from the Zalvevik library through four instances, each driven by
' its own group of settings on the form. On load, the property grid is bound to ZalvevikDate1, and
' every combo box is filled and given a starting index. Setting that index fires the box's
' SelectedIndexChanged handler, which pushes the first choice into ZalvevikDate3 or ZalvevikDate4.
' The handlers turn each combo position into an enum value by index, so the order of items added
' in Form1_Load must match the order of branches in the handlers. ZalvevikDate2 is styled by
' buttons that add date-range formats to its DayFormats collection, and a clear button empties it.
Partial Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        System.Windows.Forms.Application.EnableVisualStyles()
    End Sub

    ''' <summary>
    ''' Entry point: Application.Run starts the message loop on a new Form1 and returns when that
    ''' form closes, so closing it ends the program.
    ''' </summary>
    Public Shared Sub Main()
        Application.Run(New Form1)
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid edits ZalvevikDate1 directly, so any property changed in it shows at once on the
        ' first tab.
        PropertyGrid1.SelectedObject = ZalvevikDate1
        PropertyGrid1.ToolbarVisible = True
        PropertyGrid1.HelpVisible = True
        ' Each list is filled in the order its handler tests indexes, so item n here maps to
        ' branch n there. Inserting or reordering an item shifts every later mapping.
        cmbWeek.Items.Add("None")
        cmbWeek.Items.Add("Left")
        cmbWeek.Items.Add("Right")
        ' Moving from the empty index -1 to 1 raises cmbWeek_SelectedIndexChanged, so
        ' ZalvevikDate3 starts with week numbers on the left without a separate assignment.
        cmbWeek.SelectedIndex = 1
        cmbRule.Items.Add("First Day")
        cmbRule.Items.Add("First Week")
        cmbRule.Items.Add("First Four Day Week")
        ' Index 0 selects the First Day rule, which is applied at once through
        ' cmbRule_SelectedIndexChanged.
        cmbRule.SelectedIndex = 0
        cmbBorderType.Items.Add("Regular")
        cmbBorderType.Items.Add("None")
        cmbBorderType.Items.Add("Raised")
        cmbBorderType.Items.Add("Lowered")
        cmbBorderType.Items.Add("Raised Thin")
        cmbBorderType.Items.Add("Lowered Thin")
        cmbBorderType.Items.Add("Rounded Edge")
        ' Index 4 is Raised Thin, the starting border for ZalvevikDate4's buttons.
        cmbBorderType.SelectedIndex = 4
        cmbFillType.Items.Add("Solid")
        cmbFillType.Items.Add("Horizontal")
        cmbFillType.Items.Add("Vertical")
        cmbFillType.Items.Add("Diagonal")
        cmbFillType.Items.Add("Reverse Diagonal")
        cmbFillType.Items.Add("Horizontal Bump")
        cmbFillType.Items.Add("Vertical Bump")
        cmbFillType.Items.Add("Diamond")
        cmbFillType.Items.Add("Circle")
        cmbFillType.Items.Add("Pyramid")
        cmbFillType.Items.Add("Ellipse")
        cmbFillType.SelectedIndex = 0
        cmbArrowType.Items.Add("None")
        cmbArrowType.Items.Add("Solid")
        cmbArrowType.Items.Add("Line Type 1")
        cmbArrowType.Items.Add("Line Type 2")
        cmbArrowType.Items.Add("Line Type 3")
        ' Index 1 starts the arrows as Solid, and the two later boxes start at their first
        ' entries, Solid style and Both.
        cmbArrowType.SelectedIndex = 1
        cmbButtonStyle.Items.Add("Solid")
        cmbButtonStyle.Items.Add("Clear")
        cmbButtonStyle.SelectedIndex = 0
        cmbButtonType.Items.Add("Both")
        cmbButtonType.Items.Add("Left")
        cmbButtonType.Items.Add("Right")
        cmbButtonType.Items.Add("None")
        cmbButtonType.SelectedIndex = 0
        cmbScroll.Items.Add("1")
        cmbScroll.Items.Add("2")
        cmbScroll.Items.Add("3")
        cmbScroll.Items.Add("4")
        ' Index 0 gives a scroll step of 1 through cmbScroll_SelectedIndexChanged.
        cmbScroll.SelectedIndex = 0
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Closing the form started by Main ends Application.Run, and so the program.
        Me.Close()
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' Each click appends three new formats without checking for ones already there, so
        ' repeated clicks stack duplicates in DayFormats until ctnClear empties it.
        Dim dFormat As Zalvevik.PIM.zalvevikDayFormat
        Dim dt As Date
        dt = New Date(2005, 1, 4)

        ' These dates sit in January 2005 because ZalvevikDate2 opens on that month and has no
        ' navigation buttons, so the user cannot scroll away. The end date is the start plus 2
        ' days, 4 to 6 January here.
        dFormat = New Zalvevik.PIM.zalvevikDayFormat(dt, dt.AddDays(2))
        ' The first and third ranges pair BackColor with BackColorTo and a FillType. The second
        ' sets BackColor alone and leaves the other two at whatever the format starts with.
        dFormat.BackColor = Color.Green
        dFormat.BackColorTo = Color.Cyan
        dFormat.FillType = Zalvevik.enumFillType.Vertical_Bump
        ZalvevikDate2.DayFormats.Add(dFormat)

        dt = New Date(2005, 1, 13)
        ' AddDays(1) makes this range 13 to 14 January.
        dFormat = New Zalvevik.PIM.zalvevikDayFormat(dt, dt.AddDays(1))
        dFormat.BackColor = Color.MediumSlateBlue
        ZalvevikDate2.DayFormats.Add(dFormat)

        dt = New Date(2005, 1, 24)
        ' AddDays(4) gives 24 to 28 January. btnText also adds a format starting on 24 January,
        ' but it sets only ForeColor, so both kinds can sit in the collection at once.
        dFormat = New Zalvevik.PIM.zalvevikDayFormat(dt, dt.AddDays(4))
        dFormat.BackColor = Color.Wheat
        dFormat.BackColorTo = Color.Salmon
        dFormat.FillType = Zalvevik.enumFillType.Vertical
        ZalvevikDate2.DayFormats.Add(dFormat)
    End Sub

    ''' <summary>
    ''' Only ForeColor is set on these formats, giving text colors for 8 to 12, 15 to 21 and 24 to
    ''' 27 January.
    ''' </summary>
    Private Sub btnText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnText.Click
        Dim dFormat As Zalvevik.PIM.zalvevikDayFormat
        Dim dt As Date
        dt = New Date(2005, 1, 8)
        dFormat = New Zalvevik.PIM.zalvevikDayFormat(dt, dt.AddDays(4))
        dFormat.ForeColor = Color.Red
        ZalvevikDate2.DayFormats.Add(dFormat)

        dt = New Date(2005, 1, 15)
        ' AddDays(6) spans a full seven-day run, 15 to 21 January.
        dFormat = New Zalvevik.PIM.zalvevikDayFormat(dt, dt.AddDays(6))
        dFormat.ForeColor = Color.Navy
        ZalvevikDate2.DayFormats.Add(dFormat)

        dt = New Date(2005, 1, 24)
        dFormat = New Zalvevik.PIM.zalvevikDayFormat(dt, dt.AddDays(3))
        dFormat.ForeColor = Color.Green
        ZalvevikDate2.DayFormats.Add(dFormat)
    End Sub

    Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont.Click
        Dim dFormat As Zalvevik.PIM.zalvevikDayFormat
        Dim dt As Date

        dt = New Date(2005, 1, 13)
        dFormat = New Zalvevik.PIM.zalvevikDayFormat(dt, dt.AddDays(4))
        ' The label's Font object is handed over, so the sample font set on lblFont1 in the
        ' designer decides the look of 13 to 17 January.
        dFormat.Font = Me.lblFont1.Font
        ZalvevikDate2.DayFormats.Add(dFormat)

        dt = New Date(2005, 1, 22)
        dFormat = New Zalvevik.PIM.zalvevikDayFormat(dt, dt.AddDays(3))
        ' lblFont2 supplies the font for 22 to 25 January, so restyling that label changes this
        ' range too.
        dFormat.Font = Me.lblFont2.Font
        ZalvevikDate2.DayFormats.Add(dFormat)
    End Sub

    Private Sub ctnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctnClear.Click
        ' Removes every format added by the three buttons above, however many times they were
        ' clicked.
        ZalvevikDate2.DayFormats.Clear()
    End Sub

    Private Sub cmbWeek_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWeek.SelectedIndexChanged
        ' An index outside 0 to 2, such as -1 when the selection is cleared, matches no branch and
        ' leaves WeekNumbers unchanged.
        If cmbWeek.SelectedIndex = 0 Then
            ZalvevikDate3.WeekNumbers = Zalvevik.WinControl.Date.enumWeekNumbersPosition.None
        ElseIf cmbWeek.SelectedIndex = 1 Then
            ZalvevikDate3.WeekNumbers = Zalvevik.WinControl.Date.enumWeekNumbersPosition.Left
        ElseIf cmbWeek.SelectedIndex = 2 Then
            ZalvevikDate3.WeekNumbers = Zalvevik.WinControl.Date.enumWeekNumbersPosition.Right
        End If
    End Sub

    Private Sub cmbRule_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRule.SelectedIndexChanged
        If cmbRule.SelectedIndex = 0 Then
            ' The three entries map to the .NET CalendarWeekRule values, which decide which week
            ' of the year counts as week 1 in the numbering ZalvevikDate3 shows.
            ZalvevikDate3.WeekRule = Globalization.CalendarWeekRule.FirstDay
        ElseIf cmbRule.SelectedIndex = 1 Then
            ZalvevikDate3.WeekRule = Globalization.CalendarWeekRule.FirstFullWeek
        ElseIf cmbRule.SelectedIndex = 2 Then
            ZalvevikDate3.WeekRule = Globalization.CalendarWeekRule.FirstFourDayWeek
        End If
    End Sub

    Private Sub chkWeekLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWeekLine.CheckedChanged
        ' The check box state is copied directly, so unchecking it turns WeekLine off again.
        ZalvevikDate3.WeekLine = chkWeekLine.Checked
    End Sub

    Private Sub btBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBack.Click
        ' The single ColorDialog1 is shared by all three color buttons, so it is seeded with the
        ' panel's current color each time. The panel serves as both swatch and stored value.
        ColorDialog1.Color = pnlBack.BackColor
        ' On Cancel, neither the panel nor the control changes.
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            pnlBack.BackColor = ColorDialog1.Color
            ZalvevikDate4.Button.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub btBackTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBackTo.Click
        ' This follows the same pattern as btBack_Click, but for the Button's BackColorTo, which
        ' is kept in pnlBackTo.
        ColorDialog1.Color = pnlBackTo.BackColor
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            pnlBackTo.BackColor = ColorDialog1.Color
            ZalvevikDate4.Button.BackColorTo = ColorDialog1.Color
        End If
    End Sub

    Private Sub btFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFore.Click
        ' ForeColor follows the same seed-and-confirm steps, with pnlFore holding the current
        ' choice.
        ColorDialog1.Color = pnlFore.BackColor
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            pnlFore.BackColor = ColorDialog1.Color
            ZalvevikDate4.Button.ForeColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub cmbBorderType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBorderType.SelectedIndexChanged
        ' Indexes 0 to 6 follow the seven items added in Form1_Load; any other index sets nothing.
        If cmbBorderType.SelectedIndex = 0 Then
            ZalvevikDate4.Button.BorderType = Zalvevik.enumBorderType.Regular
        ElseIf cmbBorderType.SelectedIndex = 1 Then
            ZalvevikDate4.Button.BorderType = Zalvevik.enumBorderType.None
        ElseIf cmbBorderType.SelectedIndex = 2 Then
            ZalvevikDate4.Button.BorderType = Zalvevik.enumBorderType.Raised
        ElseIf cmbBorderType.SelectedIndex = 3 Then
            ZalvevikDate4.Button.BorderType = Zalvevik.enumBorderType.Lowered
        ElseIf cmbBorderType.SelectedIndex = 4 Then
            ZalvevikDate4.Button.BorderType = Zalvevik.enumBorderType.Raised_Thin
        ElseIf cmbBorderType.SelectedIndex = 5 Then
            ZalvevikDate4.Button.BorderType = Zalvevik.enumBorderType.Lowered_Thin
        ElseIf cmbBorderType.SelectedIndex = 6 Then
            ZalvevikDate4.Button.BorderType = Zalvevik.enumBorderType.Rounded_Edge
        End If
    End Sub

    Private Sub cmbFillType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFillType.SelectedIndexChanged
        ' The eleven entries map one to one, from index 0 Solid through index 10 Ellipse, matching
        ' the list built in Form1_Load.
        If cmbFillType.SelectedIndex = 0 Then
            ZalvevikDate4.Button.FillType = Zalvevik.enumFillType.Solid
        ElseIf cmbFillType.SelectedIndex = 1 Then
            ZalvevikDate4.Button.FillType = Zalvevik.enumFillType.Horizontal
        ElseIf cmbFillType.SelectedIndex = 2 Then
            ZalvevikDate4.Button.FillType = Zalvevik.enumFillType.Vertical
        ElseIf cmbFillType.SelectedIndex = 3 Then
            ZalvevikDate4.Button.FillType = Zalvevik.enumFillType.Diagonal
        ElseIf cmbFillType.SelectedIndex = 4 Then
            ZalvevikDate4.Button.FillType = Zalvevik.enumFillType.Reverse_Diagonal
        ElseIf cmbFillType.SelectedIndex = 5 Then
            ZalvevikDate4.Button.FillType = Zalvevik.enumFillType.Horizontal_Bump
        ElseIf cmbFillType.SelectedIndex = 6 Then
            ZalvevikDate4.Button.FillType = Zalvevik.enumFillType.Vertical_Bump
        ElseIf cmbFillType.SelectedIndex = 7 Then
            ZalvevikDate4.Button.FillType = Zalvevik.enumFillType.Diamond
        ElseIf cmbFillType.SelectedIndex = 8 Then
            ZalvevikDate4.Button.FillType = Zalvevik.enumFillType.Circle
        ElseIf cmbFillType.SelectedIndex = 9 Then
            ZalvevikDate4.Button.FillType = Zalvevik.enumFillType.Pyramid
        ElseIf cmbFillType.SelectedIndex = 10 Then
            ZalvevikDate4.Button.FillType = Zalvevik.enumFillType.Ellipse
        End If
    End Sub

    Private Sub cmbArrowType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbArrowType.SelectedIndexChanged
        ' Index 0 turns the arrows off, and indexes 2 to 4 choose the Line_Type1 to Line_Type3
        ' styles.
        If cmbArrowType.SelectedIndex = 0 Then
            ZalvevikDate4.Button.ArrowType = Zalvevik.enumArrowType.None
        ElseIf cmbArrowType.SelectedIndex = 1 Then
            ZalvevikDate4.Button.ArrowType = Zalvevik.enumArrowType.Solid
        ElseIf cmbArrowType.SelectedIndex = 2 Then
            ZalvevikDate4.Button.ArrowType = Zalvevik.enumArrowType.Line_Type1
        ElseIf cmbArrowType.SelectedIndex = 3 Then
            ZalvevikDate4.Button.ArrowType = Zalvevik.enumArrowType.Line_Type2
        ElseIf cmbArrowType.SelectedIndex = 4 Then
            ZalvevikDate4.Button.ArrowType = Zalvevik.enumArrowType.Line_Type3
        End If
    End Sub

    Private Sub cmbButtonStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbButtonStyle.SelectedIndexChanged
        ' Only two styles are offered, so any index beyond 1 changes nothing.
        If cmbButtonStyle.SelectedIndex = 0 Then
            ZalvevikDate4.Button.VisualStyle = Zalvevik.enumVisualStyle.Solid
        ElseIf cmbButtonStyle.SelectedIndex = 1 Then
            ZalvevikDate4.Button.VisualStyle = Zalvevik.enumVisualStyle.Clear
        End If
    End Sub

    Private Sub cmbButtonType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbButtonType.SelectedIndexChanged
        ' Unlike the settings above, ButtonType is set on ZalvevikDate4 itself, not on its Button
        ' object. Index 3 sets None.
        If cmbButtonType.SelectedIndex = 0 Then
            ZalvevikDate4.ButtonType = Zalvevik.WinControl.Date.enumButtonType.Both
        ElseIf cmbButtonType.SelectedIndex = 1 Then
            ZalvevikDate4.ButtonType = Zalvevik.WinControl.Date.enumButtonType.Left
        ElseIf cmbButtonType.SelectedIndex = 2 Then
            ZalvevikDate4.ButtonType = Zalvevik.WinControl.Date.enumButtonType.Right
        ElseIf cmbButtonType.SelectedIndex = 3 Then
            ZalvevikDate4.ButtonType = Zalvevik.WinControl.Date.enumButtonType.None
        End If
    End Sub

    Private Sub cmbScroll_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbScroll.SelectedIndexChanged
        ' The step always equals the index plus 1, so index 2 gives ScrollChange 3. An unmatched
        ' index keeps the last value.
        If cmbScroll.SelectedIndex = 0 Then
            ZalvevikDate4.ScrollChange = 1
        ElseIf cmbScroll.SelectedIndex = 1 Then
            ZalvevikDate4.ScrollChange = 2
        ElseIf cmbScroll.SelectedIndex = 2 Then
            ZalvevikDate4.ScrollChange = 3
        ElseIf cmbScroll.SelectedIndex = 3 Then
            ZalvevikDate4.ScrollChange = 4
        End If
    End Sub
End Class
