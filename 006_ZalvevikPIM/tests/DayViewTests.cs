/*
 * Tests zalvevikDayView by calling its protected mouse, key and paint handlers through reflection
 * on a control that is never shown. The constructor builds a fixed-size view on the Monday's week,
 * with the appointment dialog off. Add places an item by day offset and hours. At turns a day and
 * hour into a grid point through PointOf plus a pixel offset, and Drag is a press, a move and a
 * release. The tests check lanes, slot-snapped drags, adding by drag, click events and FirstDraw.
 */
using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using Xunit;
using Zalvevik.WinControl.DayView;

// Fonts matched by libgdiplus from two test classes at once can crash fontconfig.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Zalvevik.PIM.Tests
{
	public class DayViewTests
	{
		private static readonly DateTime Monday = new DateTime(2004, 10, 25);
		/// <summary>
		/// xUnit makes a new instance for each test, so each test gets a fresh view.
		/// </summary>
		private zalvevikDayView m_dv = new zalvevikDayView();

		public DayViewTests()
		{
			m_dv.Size = new Size(760, 504);
			m_dv.Date = Monday;
			m_dv.VertScrollValue = 16;
			m_dv.AppointmentDialog = false;
		}

		private int Add(int nDay, double dFrom, double dTo)
		{
			// Returns the list index, which the tests compare with event indexes.
			return m_dv.Appointments.Add(new zalvevikAppointmentItem(Monday.AddDays(nDay).AddHours(dFrom), Monday.AddDays(nDay).AddHours(dTo)));
		}

		// The point dx, dy from where the day and hour lie in the grid.
		private Point At(int nDay, double dHour, int dx, int dy)
		{
			// PointOf gives the grid point for a date and time; the offset then moves within the
			// day column or the half-hour row.
			Point pt = m_dv.PointOf(Monday.AddDays(nDay).AddHours(dHour));
			pt.Offset(dx, dy);
			return pt;
		}

		private void Mouse(string strEvent, MouseButtons button, Point pt, int nClicks)
		{
			typeof(Control).GetMethod("On" + strEvent, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(m_dv, new object[] { new MouseEventArgs(button, nClicks, pt.X, pt.Y, 0) });
		}

		private void Drag(Point ptFrom, Point ptTo)
		{
			Mouse("MouseDown", MouseButtons.Left, ptFrom, 1);
			// The move reports zero clicks, as a real move does.
			Mouse("MouseMove", MouseButtons.Left, ptTo, 0);
			Mouse("MouseUp", MouseButtons.Left, ptTo, 1);
		}

		[Fact]
		public void OverlappingAppointmentsShareTheColumnInLanes()
		{
			// Items 0 and 2 touch at 11:00 and share the left lane, while item 1 overlaps both and
			// takes the right lane. The 14:00 item stands alone.
			Add(0, 9, 11);
			Add(0, 10, 12);
			Add(0, 11, 12.5);
			Add(0, 14, 15);
			// The width of one day column, taken from Monday's and Tuesday's points.
			int nWidth = m_dv.PointOf(Monday.AddDays(1)).X - m_dv.PointOf(Monday).X;

			Assert.Equal(0, m_dv.AppointmentAt(At(0, 9.5, 10, 0).X, At(0, 9.5, 10, 0).Y));
			Assert.Equal(-1, m_dv.AppointmentAt(At(0, 9.5, nWidth * 3 / 4, 0).X, At(0, 9.5, 0, 0).Y));
			Assert.Equal(2, m_dv.AppointmentAt(At(0, 11.5, 10, 0).X, At(0, 11.5, 10, 0).Y));
			Assert.Equal(1, m_dv.AppointmentAt(At(0, 11.5, nWidth * 3 / 4, 0).X, At(0, 11.5, 0, 0).Y));
			// Alone in its time, item 3 spans the whole column, so a point three quarters across
			// still hits it.
			Assert.Equal(3, m_dv.AppointmentAt(At(0, 14.5, nWidth * 3 / 4, 0).X, At(0, 14.5, 0, 0).Y));
			Assert.Equal(-1, m_dv.AppointmentAt(At(1, 9.5, 10, 0).X, At(1, 9.5, 0, 0).Y));
		}

		[Fact]
		public void DragsMoveAndResizeInWholeSlots()
		{
			int nIndex = Add(0, 9, 10);
			// Height of one half-hour row in pixels.
			int nRow = At(0, 9.5, 0, 0).Y - At(0, 9, 0, 0).Y;
			int nChanged = -1;
			m_dv.AfterAppointmentChange += delegate(object sender, AfterAppointmentChangeEventArgs e) { nChanged = e.Index; };
			zalvevikAppointmentItem item = m_dv.Appointments[nIndex];

			// A drag that ends where it began changes nothing and raises no
			// AfterAppointmentChange.
			Drag(At(0, 9, 10, nRow / 2), At(0, 9, 10, nRow / 2));
			Assert.Equal(-1, nChanged);

			// Moving one day right and 1.4 rows down snaps to one whole slot, so 9:00-10:00
			// becomes 9:30-10:30 on Tuesday.
			Drag(At(0, 9, 10, nRow / 2), At(1, 9, 10, nRow / 2 + nRow * 7 / 5));
			Assert.Equal(nIndex, nChanged);
			Assert.Equal(Monday.AddDays(1).AddHours(9.5), item.Start);
			Assert.Equal(Monday.AddDays(1).AddHours(10.5), item.End);

			// One pixel above the 10:30 end grabs the bottom edge; dropping it 5 pixels into the
			// 12:00 row stretches End to 12:30.
			Drag(At(1, 10.5, 10, -1), At(1, 12, 10, 5));
			Assert.Equal(Monday.AddDays(1).AddHours(12.5), item.End);

			// One pixel below 9:30 grabs the top edge. Dragged to 13:00, Start is expected to stop
			// at 12:00, one slot before the 12:30 end.
			Drag(At(1, 9.5, 10, 1), At(1, 13, 10, 0));
			Assert.Equal(Monday.AddDays(1).AddHours(12), item.Start);
		}

		[Fact]
		public void DragOverEmptySlotsAddsAnAppointmentWithTypedText()
		{
			zalvevikAppointmentItem itemAdded = null;
			int nTextIndex = -1;
			// The inner assert checks that the event comes before the item joins the list.
			m_dv.BeforeAppointmentAdd += delegate(object sender, BeforeAppointmentAddEventArgs e) { itemAdded = e.Appointment; Assert.Empty(m_dv.Appointments); };
			m_dv.AppointmentTextChange += delegate(object sender, AppointmentTextChangeEventArgs e) { nTextIndex = e.Index; };

			// A press and release without moving adds nothing, and neither does a drag that starts
			// 20 pixels left of Monday's column.
			Mouse("MouseDown", MouseButtons.Left, At(2, 9, 10, 2), 1);
			Mouse("MouseUp", MouseButtons.Left, At(2, 9, 10, 2), 1);
			Drag(At(0, 9, -20, 2), At(0, 10, 10, 2));
			Assert.Null(itemAdded);

			// A drag from 9:00 into the 10:00 row covers three half-hour slots, so the new item
			// runs from 9:00 to 10:30.
			Drag(At(2, 9, 10, 2), At(2, 10, 10, 2));
			Assert.Equal(Monday.AddDays(2).AddHours(9), itemAdded.Start);
			Assert.Equal(Monday.AddDays(2).AddHours(10.5), itemAdded.End);
			Assert.Same(itemAdded, m_dv.Appointments[0]);

			// The edit box for the new item is the third child. Enter commits its text, and the
			// child count drops back to 2.
			TextBox txt = (TextBox) m_dv.Controls[2];
			txt.Text = "Dentist";
			typeof(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(txt, new object[] { new KeyEventArgs(Keys.Enter) });
			Assert.Equal(0, nTextIndex);
			Assert.Equal("Dentist", itemAdded.Text);
			Assert.Equal(2, m_dv.Controls.Count);
		}

		[Fact]
		public void ClicksSelectAndReportTheAppointment()
		{
			Add(0, 9, 10);
			int nIndex = Add(3, 9, 10);
			int nSelected = -1, nRight = -1, nDouble = -1;
			m_dv.AfterAppointmentSelect += delegate(object sender, AfterAppointmentSelectEventArgs e) { nSelected = e.Index; };
			m_dv.AppointmentRightClick += delegate(object sender, AppointmentRightClickEventArgs e) { nRight = e.Index; };
			m_dv.AppointmentDoubleClick += delegate(object sender, AppointmentDoubleClickEventArgs e) { nDouble = e.Index; };

			// A right press both raises AppointmentRightClick and selects the item.
			Mouse("MouseDown", MouseButtons.Right, At(3, 9.5, 10, 0), 1);
			Assert.Equal(nIndex, nRight);
			Assert.Equal(nIndex, m_dv.SelectedAppointment);
			Mouse("MouseDoubleClick", MouseButtons.Left, At(3, 9.5, 10, 0), 2);
			Assert.Equal(nIndex, nDouble);
			Mouse("MouseDown", MouseButtons.Left, At(0, 9.5, 10, 0), 1);
			Assert.Equal(0, nSelected);
			// Item 0 is selected at this point; removing it resets SelectedAppointment to -1.
			m_dv.Appointments.RemoveAt(0);
			Assert.Equal(-1, m_dv.SelectedAppointment);
		}

		[Fact]
		public void FirstDrawIsRaisedOnTheFirstPaintOnly()
		{
			int nFirstDraws = 0;
			// The handler adds an item, so the count of 2 also shows FirstDraw did not run on the
			// second paint.
			m_dv.FirstDraw += delegate { nFirstDraws++; m_dv.Appointments.Add(new zalvevikAppointmentItem(Monday.AddHours(9), Monday.AddHours(10))); };
			m_dv.Appointments.Add(new zalvevikAppointmentItem(Monday, Monday.AddDays(1)));
			m_dv.Appointments[0].AllDayEvent = true;
			m_dv.SelectedAppointment = 0;
			using(Bitmap bmp = new Bitmap(760, 504))
			using(Graphics g = Graphics.FromImage(bmp))
				for(int n = 0; n < 2; n++)
					typeof(Control).GetMethod("OnPaint", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(m_dv, new object[] { new PaintEventArgs(g, m_dv.ClientRectangle) });
			Assert.Equal(1, nFirstDraws);
			Assert.Equal(2, m_dv.Appointments.Count);
		}
	}
}
