/*
 * Tests the zalvevikCalendar control off screen. Make sizes it and gives it a fixed date range.
 * The helpers turn a cell offset from FirstDate into a pixel point through DayRect, so the tests
 * can hit-test appointment bars, click days, and read back scroll, tip and date-format state.
 * Expected row starts come from RowStart, which follows the current culture's first day of week,
 * so the asserts hold under any culture.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Xunit;
using Zalvevik.PIM;
using Zalvevik.WinControl.Calendar;

namespace Zalvevik.PIM.Tests
{
	public class CalendarTests
	{
		private static zalvevikCalendar Make()
		{
			zalvevikCalendar cal = new zalvevikCalendar();
			cal.Size = new Size(432, 440);
			cal.DateStart = new DateTime(2004, 12, 1);
			cal.DateEnd = new DateTime(2005, 12, 31);
			return cal;
		}

		private static Point Center(zalvevikCalendar cal, int nDay)
		{
			// FirstDate is the top-left cell, so nDay counts cells on the grid, not days of a
			// month.
			Rectangle rc = cal.DayRect(cal.FirstDate.AddDays(nDay));
			return new Point(rc.X + rc.Width / 2, rc.Y + rc.Height / 2);
		}

		/// <summary>
		/// A point on line nLine of the day's appointment bars.
		/// </summary>
		private static Point Line(zalvevikCalendar cal, int nDay, int nLine)
		{
			Rectangle rc = cal.DayRect(cal.FirstDate.AddDays(nDay));
			return new Point(rc.X + rc.Width / 2, rc.Y + cal.DateFont.Height + 4 + nLine * (cal.AppointmentHeight + 1) + cal.AppointmentHeight / 2);
		}

		private static DateTime RowStart(DateTime dt)
		{
			// Steps back to the culture's first day of week. With Monday first and dt a Wednesday,
			// (3 - 1 + 7) % 7 = 2 days back. The + 7 keeps the remainder non-negative when dt's
			// day number is below the first day's.
			return dt.AddDays(-(((int) dt.DayOfWeek - (int) System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek + 7) % 7));
		}

		[Fact]
		public void ShowDateMakesTheDateRowFirstInBothViewsWithinTheRange()
		{
			zalvevikCalendar cal = Make();

			// false leaves Date at today, as the next assert checks. The true call in week view
			// below also selects the date.
			cal.ShowDate(new DateTime(2005, 3, 16), false);
			Assert.Equal(RowStart(new DateTime(2005, 3, 16)), cal.FirstDate);
			Assert.Equal(DateTime.Today, cal.Date);
			cal.ViewType = enumViewType.WeekView;
			cal.ShowDate(cal.DateEnd, true);
			Assert.Equal(RowStart(cal.DateEnd), cal.FirstDate);
			Assert.Equal(cal.DateEnd, cal.Date);
			cal.ViewType = enumViewType.MonthView;
			// Switching to month view is expected to move FirstDate back 35 days, five week rows,
			// from where the week view had it.
			Assert.Equal(RowStart(cal.DateEnd).AddDays(-35), cal.FirstDate);
			// A value before DateStart is expected to land on the range's first row.
			cal.VertScrollValue = new DateTime(2004, 1, 1);
			Assert.Equal(RowStart(cal.DateStart), cal.FirstDate);
		}

		[Fact]
		public void AppointmentAtFindsTheBarAndDoubleClickRaisesItsIndex()
		{
			zalvevikCalendar cal = Make();
			int nIndex = -5;
			cal.Appointments.Add(new zalvevikAppointmentItem(cal.FirstDate.AddDays(8), cal.FirstDate.AddDays(10)));
			cal.Appointments.Add(new zalvevikAppointmentItem(cal.FirstDate.AddDays(9), cal.FirstDate.AddDays(9)));
			// With the dialog off, a double click only raises AppointmentDoubleClick.
			cal.AppointmentDialog = false;
			cal.AppointmentDoubleClick += delegate(object sender, AppointmentIndexEventArgs e) { nIndex = e.Index; };

			Assert.Equal(0, cal.AppointmentAt(Line(cal, 10, 0).X, Line(cal, 10, 0).Y));
			Assert.Equal(-1, cal.AppointmentAt(Line(cal, 11, 0).X, Line(cal, 11, 0).Y));
			cal.DoubleClickAt(Line(cal, 9, 1).X, Line(cal, 9, 1).Y);
			Assert.Equal(1, nIndex);
		}

		[Fact]
		public void SortedKeepsALineAcrossTheDaysStackedPacksEachDay()
		{
			zalvevikCalendar cal = Make();
			cal.Appointments.Add(new zalvevikAppointmentItem(cal.FirstDate.AddDays(3), cal.FirstDate.AddDays(5)));
			cal.Appointments.Add(new zalvevikAppointmentItem(cal.FirstDate.AddDays(1), cal.FirstDate.AddDays(4)));

			Assert.Equal(1, cal.AppointmentAt(Line(cal, 3, 0).X, Line(cal, 3, 0).Y));
			Assert.Equal(0, cal.AppointmentAt(Line(cal, 5, 1).X, Line(cal, 5, 1).Y));
			Assert.Equal(-1, cal.AppointmentAt(Line(cal, 5, 0).X, Line(cal, 5, 0).Y));
			cal.AppointmentFormat = enumAppointmentFormat.Stacked;
			Assert.Equal(0, cal.AppointmentAt(Line(cal, 3, 0).X, Line(cal, 3, 0).Y));
			Assert.Equal(0, cal.AppointmentAt(Line(cal, 5, 0).X, Line(cal, 5, 0).Y));
			Assert.Equal(1, cal.AppointmentAt(Line(cal, 3, 1).X, Line(cal, 3, 1).Y));
		}

		[Fact]
		public void DisabledDayIsGreyedAndCannotBeSelected()
		{
			zalvevikCalendar cal = Make();
			zalvevikDayFormat df = new zalvevikDayFormat(cal.FirstDate.AddDays(9), cal.FirstDate.AddDays(9));
			df.BackColor = Color.Red;
			df.Enabled = false;
			cal.DayFormats.Add(df);

			// The disabled cell 9 ignores the click and Date stays at today; cell 10 next to it
			// selects normally.
			cal.ClickAt(Center(cal, 9).X, Center(cal, 9).Y);
			Assert.Equal(DateTime.Today, cal.Date);
			cal.ClickAt(Center(cal, 10).X, Center(cal, 10).Y);
			Assert.Equal(cal.FirstDate.AddDays(10), cal.Date);

			using(Bitmap bmp = new Bitmap(cal.Width, cal.Height))
			{
				using(Graphics g = Graphics.FromImage(bmp))
					cal.Draw(g);
				// The disabled day is filled with its format's BackColor at the centre, while cell
				// 8 keeps the control's colour.
				Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(Center(cal, 9).X, Center(cal, 9).Y).ToArgb());
				Assert.Equal(cal.BackColor.ToArgb(), bmp.GetPixel(Center(cal, 8).X, Center(cal, 8).Y).ToArgb());
			}
		}

		[Fact]
		public void ThumbDragShowsTheFirstRowDateInTheTipsForm()
		{
			zalvevikCalendar cal = Make();
			DateTime dt = cal.FirstDate.AddDays(14);
			// A ThumbTrack to value 2 is expected to name the day two week rows, 14 days, after
			// FirstDate.
			ScrollEventArgs drag = new ScrollEventArgs(ScrollEventType.ThumbTrack, 2);

			cal.OnScrollBar(null, drag);
			// No tip is built while TipsDisplay is off.
			Assert.Null(cal.m_strTip);
			cal.TipsDisplay = true;
			cal.OnScrollBar(null, drag);
			Assert.Equal(dt.ToString("dddd, MMMM d, yyyy"), cal.m_strTip);
			cal.TipsType = enumTipsType.NumericDDMMYY;
			cal.OnScrollBar(null, drag);
			Assert.Equal(dt.ToString("dd'/'MM'/'yy"), cal.m_strTip);
			cal.TipsType = enumTipsType.Automatic;
			cal.OnScrollBar(null, drag);
			Assert.Equal(dt.ToShortDateString(), cal.m_strTip);
			// EndScroll clears the tip.
			cal.OnScrollBar(null, new ScrollEventArgs(ScrollEventType.EndScroll, 2));
			Assert.Null(cal.m_strTip);
		}

		[Fact]
		public void DateFormatCodesAndTwoDigitYears()
		{
			zalvevikCalendar cal = Make();
			DateTime dt = new DateTime(2004, 11, 29);
			// Going by the expected text, n gives the day number, d the full day name, M the short
			// month name and Y the year, whose digit count follows YearFormat.
			cal.DateFormat = "n d M n/Y";
			Assert.Equal("29 " + dt.ToString("dddd MMM") + " 29/2004", cal.FormatDate(dt));
			cal.YearFormat = enumYearDisplay.TwoDigits;
			Assert.Equal("29 " + dt.ToString("dddd MMM") + " 29/04", cal.FormatDate(dt));
		}
	}
}
