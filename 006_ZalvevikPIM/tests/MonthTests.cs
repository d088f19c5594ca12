/*
 * Tests selection and navigation on the zalvevikMonth control through ClickAt, which takes a pixel
 * point and modifier keys, so no mouse events are needed. Make shows March 2005 at a fixed size.
 * Click turns a day of March into the centre of its DayRect, with day 0 meaning the last day of
 * February.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Xunit;
using Zalvevik.PIM;
using Zalvevik.WinControl.Month;

namespace Zalvevik.PIM.Tests
{
	public class MonthTests
	{
		private static zalvevikMonth Make()
		{
			zalvevikMonth month = new zalvevikMonth();
			month.Size = new Size(488, 392);
			month.Date = new DateTime(2005, 3, 10);
			return month;
		}

		private static void Click(zalvevikMonth month, int nDay, Keys keys)
		{
			// nDay - 1 days after 1 March, so day 0 gives 28 February.
			Rectangle rc = month.DayRect(new DateTime(2005, 3, 1).AddDays(nDay - 1));
			month.ClickAt(rc.X + rc.Width / 2, rc.Y + rc.Height / 2, keys);
		}

		[Fact]
		public void ShiftClickAddsARangeCtrlClickTogglesADaySingleKeepsOne()
		{
			zalvevikMonth month = Make();
			month.SelectedMode = enumSelectedMode.Multiple;
			// Click 3 then Shift-click 6 selects the 3rd to the 6th; Ctrl-click 5 then clears the
			// 5th, leaving 3, 4 and 6.
			Click(month, 3, Keys.None);
			Click(month, 6, Keys.Shift);
			Click(month, 5, Keys.Control);
			Assert.Equal(new bool[] { false, true, true, false, true, false }, Array.ConvertAll(new int[] { 2, 3, 4, 5, 6, 7 }, n => month.IsSelected(new DateTime(2005, 3, n))));

			month.SelectedMode = enumSelectedMode.Single;
			// In Single mode a Shift click still leaves only the clicked day selected.
			Click(month, 9, Keys.Shift);
			Assert.True(month.IsSelected(new DateTime(2005, 3, 9)));
			Assert.False(month.IsSelected(new DateTime(2005, 3, 6)));
		}

		[Fact]
		public void DisabledDaysAndOtherMonthsWithoutFillDatesCannotBeSelected()
		{
			zalvevikMonth month = Make();
			zalvevikDayFormat df = new zalvevikDayFormat(new DateTime(2005, 3, 21), new DateTime(2005, 3, 23));
			df.Enabled = false;
			month.DayFormats.Add(df);

			// The 22nd falls in the disabled format's range.
			Click(month, 22, Keys.None);
			Assert.False(month.IsSelected(new DateTime(2005, 3, 22)));
			// Day 0 is 28 February, outside the shown month; it can be selected only once
			// FillDates is on.
			Click(month, 0, Keys.None);
			Assert.False(month.IsSelected(new DateTime(2005, 2, 28)));
			month.FillDates = true;
			Click(month, 0, Keys.None);
			Assert.True(month.IsSelected(new DateTime(2005, 2, 28)));
		}

		[Fact]
		public void TitleButtonsMoveMonthsAndSplitYearButtonsMoveYears()
		{
			zalvevikMonth month = Make();
			// The right end of the title holds the next-month button; Date keeps its day, the
			// 10th.
			month.ClickAt(month.Width - 6, 6, Keys.None);
			Assert.Equal(new DateTime(2005, 4, 10), month.Date);
			month.ClickAt(6, 6, Keys.None);
			month.ClickAt(6, 6, Keys.None);
			Assert.Equal(new DateTime(2005, 2, 10), month.Date);
			month.TitleType = enumTitleType.Split;
			// With Split titles, the same press at the right end now moves a whole year.
			month.ClickAt(month.Width - 6, 6, Keys.None);
			Assert.Equal(new DateTime(2006, 2, 10), month.Date);
			// With no arrow buttons, a press on the left does nothing.
			month.ButtonType = Zalvevik.enumArrowType.None;
			month.ClickAt(6, 6, Keys.None);
			Assert.Equal(new DateTime(2006, 2, 10), month.Date);
		}
	}
}
