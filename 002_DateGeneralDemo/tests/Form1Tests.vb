Imports System.Reflection
Imports Xunit
Imports Zalvevik.WinControl.Date

''' <summary>
''' Drives DateGeneralDemo's Form1 and checks the zalvevikDate controls it sets up, reading back
''' their properties or the pixels they paint.
''' </summary>
Public Class Form1Tests
    Private Shared Function Shown() As DateGeneralDemo.Form1
        Dim f As New DateGeneralDemo.Form1
        f.Show()
        Return f
    End Function

    Private Shared Sub Click(ByVal ctl As zalvevikDate, ByVal x As Integer, ByVal y As Integer)
        ' Calls the protected Control.OnMouseDown by reflection, so the control handles a left
        ' press at (x, y) in its own coordinates without a real mouse.
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    <Fact>
    Public Sub GeneralTabGridEditsNovember2004Calendar()
        Dim f = Shown()
        Dim objEdited = f.PropertyGrid1.SelectedObject
        ' As the grid writes an edit: through the property's descriptor on its selected object.
        ComponentModel.TypeDescriptor.GetProperties(objEdited)("BackColor").SetValue(objEdited, Color.Gold)
        Dim bmp As New Bitmap(f.ZalvevikDate1.Width, f.ZalvevikDate1.Height)
        f.ZalvevikDate1.DrawToBitmap(bmp, New Rectangle(Point.Empty, bmp.Size))
        ' A pixel two in from the bottom-right corner must have the new back color, which shows
        ' that the grid's edit reached the painted control.
        Assert.Equal(Color.Gold.ToArgb(), bmp.GetPixel(bmp.Width - 2, bmp.Height - 2).ToArgb())
        f.Close()
    End Sub

    <Fact>
    Public Sub DayFormatButtonsPaintJanuaryAndClearRemovesThem()
        Dim f = Shown()
        Dim cal = f.ZalvevikDate2
        Dim rc = cal.ClientRectangle
        f.TabControl1.SelectedTab = f.TabPage2
        f.btnBack.PerformClick()
        f.btnText.PerformClick()
        f.btnFont.PerformClick()
        ' The three buttons together add eight formats to ZalvevikDate2.
        Assert.Equal(8, cal.DayFormats.Count)
        Dim bmp As New Bitmap(rc.Width, rc.Height)
        cal.DrawToBitmap(bmp, rc)
        ' Only btnBack's 13 to 14 January format is slate blue.
        Dim bPainted = False
        ' Scans the whole bitmap; one pixel of that color is enough.
        For x = 0 To rc.Width - 1
            For y = 0 To rc.Height - 1
                If bmp.GetPixel(x, y).ToArgb() = Color.MediumSlateBlue.ToArgb() Then bPainted = True
            Next
        Next
        Assert.True(bPainted)
        ' ctnClear removes every format the three buttons added.
        f.ctnClear.PerformClick()
        Assert.Equal(0, cal.DayFormats.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub WeekNumberListsAndLineSetTheCalendar()
        Dim f = Shown()
        ' Index 2 in both lists is expected to map to Right and FirstFourDayWeek.
        f.cmbWeek.SelectedIndex = 2
        f.cmbRule.SelectedIndex = 2
        f.chkWeekLine.Checked = False
        Assert.Equal(enumWeekNumbersPosition.Right, f.ZalvevikDate3.WeekNumbers)
        Assert.Equal(Globalization.CalendarWeekRule.FirstFourDayWeek, f.ZalvevikDate3.WeekRule)
        Assert.False(f.ZalvevikDate3.WeekLine)
        f.Close()
    End Sub

    <Fact>
    Public Sub NavigationListsStyleTheButtonsAndScrollMovesMonths()
        Dim f = Shown()
        Dim cal = f.ZalvevikDate4
        Assert.Equal(Zalvevik.enumBorderType.Raised_Thin, cal.Button.BorderType)
        ' Indexes 8 and 9 of the fill list are expected to give Circle and Pyramid.
        f.cmbFillType.SelectedIndex = 8
        Assert.Equal(Zalvevik.enumFillType.Circle, cal.Button.FillType)
        f.cmbFillType.SelectedIndex = 9
        Assert.Equal(Zalvevik.enumFillType.Pyramid, cal.Button.FillType)
        f.cmbArrowType.SelectedIndex = 3
        f.cmbButtonStyle.SelectedIndex = 1
        Assert.Equal(Zalvevik.enumArrowType.Line_Type2, cal.Button.ArrowType)
        Assert.Equal(Zalvevik.enumVisualStyle.Clear, cal.Button.VisualStyle)
        f.cmbScroll.SelectedIndex = 2
        ' With scroll choice 2, a press 10 pixels in from the top-right corner must move ShowDate
        ' to the date below. After button type choice 1, the same press leaves it there.
        Click(cal, cal.Width - 10, 10)
        Assert.Equal(New Date(2005, 2, 17), cal.ShowDate)
        f.cmbButtonType.SelectedIndex = 1
        Click(cal, cal.Width - 10, 10)
        Assert.Equal(New Date(2005, 2, 17), cal.ShowDate)
        f.Close()
    End Sub

    <Fact>
    Public Sub ExitClosesTheForm()
        Dim f = Shown()
        f.Button1.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub
End Class
