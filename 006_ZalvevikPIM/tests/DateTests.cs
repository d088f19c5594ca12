/*
 * Tests the zalvevikDate month control under the invariant culture. The constructor sets that
 * culture and Dispose restores the saved one, so the Sunday-first weeks do not leak into other
 * tests. Make sizes the control and shows a month. Click calls the protected OnMouseDown by
 * reflection to press at a pixel without a window. The tests cover week numbering, the scroll
 * buttons, day selection and day-format painting.
 */
using System;
using System.Drawing;
using System.Globalization;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;
using Zalvevik.PIM;
using Zalvevik.WinControl.Date;

namespace Zalvevik.PIM.Tests
{
	public class DateTests : IDisposable
	{
		/// <summary>
		/// Field initializers run before the constructor body, so this holds the culture from
		/// before the switch.
		/// </summary>
		private CultureInfo m_objCulture = Thread.CurrentThread.CurrentCulture;

		// Weeks start on Sunday and months have their English names.
		public DateTests()
		{
			Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture;
		}

		public void Dispose()
		{
			Thread.CurrentThread.CurrentCulture = m_objCulture;
		}

		private static zalvevikDate Make(DateTime dtShow)
		{
			zalvevikDate date = new zalvevikDate();
			date.Size = new Size(256, 184);
			date.ShowDate = dtShow;
			return date;
		}

		private static void Click(zalvevikDate date, int nX, int nY)
		{
			// OnMouseDown is protected on Control, so it is reached by reflection; a click count
			// of 1 and a zero wheel delta make one plain press.
			typeof(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(date, new object[] { new MouseEventArgs(MouseButtons.Left, 1, nX, nY, 0) });
		}

		[Fact]
		public void WeekNumbersFollowTheRuleWhenTheYearStartsMidWeek()
		{
			// 1 January 2004 is a Thursday: its row is week 1 by the default rule, FirstDay.
			zalvevikDate date = Make(new DateTime(2004, 1, 1));
			// Under FirstFullWeek the partial row holding 1 January counts as week 52 of the year
			// before, and the next row is week 1.
			date.WeekRule = CalendarWeekRule.FirstFullWeek;
			Assert.Equal(52, date.WeekNumber(0));
			Assert.Equal(1, date.WeekNumber(1));
		}

		[Fact]
		public void ButtonsMoveShowDateByScrollChangeAndHiddenOnesDoNothing()
		{
			zalvevikDate date = Make(new DateTime(2004, 11, 17));
			date.ScrollChange = 2;
			// The right edge is the forward button; with ScrollChange 2, 17 November moves to 17
			// January.
			Click(date, 250, 10);
			Assert.Equal(new DateTime(2005, 1, 17), date.ShowDate);
			// Each press on the left button goes back two months: January to November, then to
			// September.
			Click(date, 6, 10);
			Click(date, 6, 10);
			Assert.Equal(new DateTime(2004, 9, 17), date.ShowDate);
			date.ButtonType = enumButtonType.Left;
			// With only the left button shown, a press at the right edge leaves ShowDate
			// unchanged.
			Click(date, 250, 10);
			Assert.Equal(new DateTime(2004, 9, 17), date.ShowDate);
		}

		[Fact]
		public void ClickSelectsADayOnlyWhenSelectTypeIsSingle()
		{
			zalvevikDate date = Make(new DateTime(2004, 11, 17));
			Rectangle rc = date.DayRectangle(new DateTime(2004, 11, 24));
			date.SelectType = enumSelectType.None;
			Click(date, rc.X + 2, rc.Y + 2);
			Assert.Equal(DateTime.Today, date.Date);
			date.SelectType = enumSelectType.Single;
			Click(date, rc.X + 2, rc.Y + 2);
			Assert.Equal(new DateTime(2004, 11, 24), date.Date);
		}

		[Fact]
		public void DayFormatPaintsItsDatesAndNoOthers()
		{
			zalvevikDate date = Make(new DateTime(2005, 1, 1));
			zalvevikDayFormat format = new zalvevikDayFormat(new DateTime(2005, 1, 13), new DateTime(2005, 1, 14));
			format.BackColor = Color.Red;
			date.DayFormats.Add(format);
			Bitmap bmp = new Bitmap(256, 184);
			date.DrawToBitmap(bmp, new Rectangle(0, 0, 256, 184));
			for(int nDay = 12; nDay <= 15; nDay++)
			{
				Rectangle rc = date.DayRectangle(new DateTime(2005, 1, nDay));
				// Only the 13th and 14th are in the format's range, so the 12th and 15th must not
				// be red.
				Assert.Equal(nDay == 13 || nDay == 14, bmp.GetPixel(rc.X + 2, rc.Y + 2).ToArgb() == Color.Red.ToArgb());
			}
		}
	}
}
