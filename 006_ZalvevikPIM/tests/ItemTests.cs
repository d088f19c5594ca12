using System;
using System.Drawing;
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
			return doc.DocumentElement.ChildNodes;
		}

		[Fact]
		public void AppointmentXmlRoundTripKeepsEveryWrittenValue()
		{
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

			zalvevikAppointmentItem copy = new zalvevikAppointmentItem(Read(item.XMLString));

			Assert.Equal(item.XMLString, copy.XMLString);
			Assert.Equal(item.Start, copy.Start);
			Assert.Equal(item.End, copy.End);
			Assert.Equal(item.BackColor, copy.BackColor);
			Assert.Equal(item.BackColorTo, copy.BackColorTo);
			Assert.Equal(item.Font, copy.Font);
			Assert.Equal(enumFillType.Diamond, copy.FillType);
			Assert.Equal("Budget <review>", copy.Text);
		}
	}
}
