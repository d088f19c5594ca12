/*
 * Tests saving and loading of the PIM items. Each item writes XMLString, Read parses it and passes
 * the root's child nodes to the item's XmlNodeList constructor, and the copy must write the same
 * string again. Further tests cover the vCalendar text, the min and max rule on End, and galriDex
 * painting a PIM image. One round trip runs under Turkish culture to catch tag comparisons that
 * depend on culture.
 */
using System;
using System.Drawing;
using System.Globalization;
using System.Threading;
using System.Xml;
using Xunit;
using Zalvevik;
using Zalvevik.PIM;

namespace Zalvevik.PIM.Tests
{
	public class ItemTests
	{
		private static XmlNodeList Read(string strXML)
		{
			XmlDocument doc = new XmlDocument();
			doc.LoadXml(strXML);
			// Items are rebuilt from the root's children, so the root tag itself is never checked.
			return doc.DocumentElement.ChildNodes;
		}

		[Fact]
		public void AppointmentXmlRoundTripKeepsEveryWrittenValue()
		{
			// The angle brackets check that XML escaping survives the trip.
			zalvevikAppointmentItem item = new zalvevikAppointmentItem(new DateTime(2004, 11, 17, 9, 30, 0), new DateTime(2004, 11, 17, 11, 0, 0), "Budget <review>");
			item.AllDayEvent = true;
			item.BackColor = Color.Khaki;
			item.BackColorTo = Color.FromArgb(255, 10, 20, 30);
			item.BorderType = enumBorderType.Rounded_Edge;
			item.FillType = enumFillType.Diamond;
			item.Font = new Font("DejaVu Sans", 9.75f, FontStyle.Bold | FontStyle.Italic);
			item.Location = "Room 4";
			item.ReminderMinutesBeforeStart = 15;
			item.ReminderSet = true;
			item.MaxTime = 120;
			item.MinTime = 30;

			zalvevikAppointmentItem copy = new zalvevikAppointmentItem(Read(item.XMLString));

			// Equal strings cover every written field; the asserts after it check that the parsed
			// values came back, not only the text.
			Assert.Equal(item.XMLString, copy.XMLString);
			Assert.Equal(item.Start, copy.Start);
			Assert.Equal(item.End, copy.End);
			Assert.Equal(item.BackColorTo, copy.BackColorTo);
			Assert.Equal(item.Font, copy.Font);
			Assert.Equal(enumFillType.Diamond, copy.FillType);
			Assert.Equal("Budget <review>", copy.Text);
			Assert.Equal(120, copy.MaxTime);
		}

		[Fact]
		public void DayFormatContactLocationAndTaskXmlRoundTrips()
		{
			// Turkish upper-cases "i" to a dotted capital, so tag names must be compared
			// culture-free.
			CultureInfo culture = Thread.CurrentThread.CurrentCulture;
			// Set around the whole round trip and restored in finally, so later tests keep the
			// thread's culture.
			Thread.CurrentThread.CurrentCulture = new CultureInfo("tr-TR");
			try
			{
				RoundTrips();
			}
			finally
			{
				Thread.CurrentThread.CurrentCulture = culture;
			}
		}

		private static void RoundTrips()
		{
			// Given with the later date first; the assert expects the copy's Start to be the
			// earlier date.
			zalvevikDayFormat format = new zalvevikDayFormat(new DateTime(2005, 1, 13), new DateTime(2005, 1, 4));
			format.BackColor = Color.Wheat;
			format.BackColorTo = Color.FromArgb(200, 1, 2, 3);
			format.FillType = enumFillType.Vertical_Bump;
			format.Font = new Font("DejaVu Serif", 12f, FontStyle.Bold);
			format.Enabled = false;
			format.Image = -2;
			// The ampersand and brackets check escaping in another item type.
			format.Text = "Colors & <b>";
			zalvevikDayFormat formatCopy = new zalvevikDayFormat(Read(format.XMLString));
			Assert.Equal(format.XMLString, formatCopy.XMLString);
			Assert.Equal(new DateTime(2005, 1, 4), formatCopy.Start);
			Assert.False(formatCopy.Enabled);

			zalvevikContactItem contact = new zalvevikContactItem("Mr");
			contact.FirstName = "Ann & Co";
			contact.LastName = "Lee";
			contact.ForeColor = Color.Indigo;
			contact.RecordID = 7;
			Assert.Equal(contact.XMLString, new zalvevikContactItem(Read(contact.XMLString)).XMLString);

			zalvevikLocationItem location = new zalvevikLocationItem();
			location.Title = "Head <office>";
			location.City = "Springfield";
			location.BackColor = Color.FromArgb(255, 9, 8, 7);
			Assert.Equal(location.XMLString, new zalvevikLocationItem(Read(location.XMLString)).XMLString);

			zalvevikTaskItem task = new zalvevikTaskItem();
			task.Subject = "Inventory & stock";
			task.StartDate = new DateTime(2005, 2, 1, 8, 0, 0);
			task.DueDate = new DateTime(2005, 2, 3, 17, 30, 0);
			task.Status = zalvevikTaskItem.enumStatus.InProgress;
			task.PercentComplete = 40;
			zalvevikTaskItem taskCopy = new zalvevikTaskItem(Read(task.XMLString));
			Assert.Equal(task.XMLString, taskCopy.XMLString);
			Assert.Equal(task.DueDate, taskCopy.DueDate);
		}

		[Fact]
		public void VCalendarRoundTripKeepsDatesTextLocationAndBody()
		{
			// The seconds in Start check that the vCalendar dates keep them; the fourth argument
			// is the EntryID read back below.
			zalvevikAppointmentItem item = new zalvevikAppointmentItem(new DateTime(2004, 11, 17, 9, 5, 7), new DateTime(2004, 11, 18, 10, 0, 0), "Review", "ID42");
			item.Location = "Room 4";
			item.Body = "Bring the figures";

			zalvevikAppointmentItem copy = new zalvevikAppointmentItem(item.VCalendar);

			Assert.Equal(item.Start, copy.Start);
			Assert.Equal(item.End, copy.End);
			Assert.Equal("Review", copy.Text);
			Assert.Equal("Room 4", copy.Location);
			Assert.Equal("ID42", copy.EntryID);
			Assert.Equal("Bring the figures", copy.Body);
			// SUMMARY is the subject and DESCRIPTION the body, as other calendars read them.
			Assert.Contains("SUMMARY:Review\r\n", item.VCalendar);
			Assert.Contains("DESCRIPTION:Bring the figures\r\n", item.VCalendar);
		}

		[Fact]
		public void SetMinMaxTimesStretchesAndCutsEndOnlyWhenBothLimitsAreSet()
		{
			DateTime dtStart = new DateTime(2004, 11, 17, 9, 0, 0);
			zalvevikAppointmentItem item = new zalvevikAppointmentItem(dtStart, dtStart.AddMinutes(10));
			// MinTime alone leaves End unchanged.
			item.MinTime = 30;
			Assert.Equal(dtStart.AddMinutes(10), item.End);

			item.MaxTime = 120;
			// With both limits set, SetMinMaxTimes stretches the 10-minute item to the 30-minute
			// minimum.
			item.SetMinMaxTimes();
			Assert.Equal(dtStart.AddMinutes(30), item.End);

			item.End = dtStart.AddHours(3);
			// A 180-minute item is cut to the 120-minute maximum.
			item.SetMinMaxTimes();
			Assert.Equal(dtStart.AddMinutes(120), item.End);
		}

		[Fact]
		public void PaintPIMImageDrawsTheReminderForMinusTwoAndNothingForZero()
		{
			using(galriDex dex = new galriDex())
			using(Bitmap bmp = new Bitmap(40, 20))
			using(Graphics graphics = Graphics.FromImage(bmp))
			{
				// A white background makes any drawn pixel show.
				graphics.Clear(Color.White);

				// The return value reports whether anything was drawn: false for 0, true for -2.
				Assert.False(dex.PaintPIMImage(graphics, new Rectangle(20, 2, 16, 16), 0));
				Assert.True(dex.PaintPIMImage(graphics, new Rectangle(2, 2, 16, 16), -2));

				// The centre of the first rectangle changed, while the second, drawn with 0, stays
				// white.
				Assert.NotEqual(Color.White.ToArgb(), bmp.GetPixel(8, 8).ToArgb());
				Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(28, 8).ToArgb());
			}
		}
	}
}
