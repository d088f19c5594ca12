using System;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Xunit;
using Zalvevik.PIM;
using Zalvevik.WinControl.DayView;

namespace DayViewDataBindingCSharp.Tests
{
	public class FormMainTests : IDisposable
	{
		private FormMain m_frm;

		public FormMainTests()
		{
			MakeDatabase("");
			m_frm = Open();
		}

		// A fresh database from the script and the statements after it, where the program looks for it.
		private static void MakeDatabase(string strMore)
		{
			string strDb = Path.Combine(Application.StartupPath, "DayViewDemo.mdb");
			string strSql = Path.Combine(Path.GetDirectoryName(typeof(FormMainTests).Assembly.Location), "DayViewDemo.sql");
			File.Delete(strDb);
			Process.Start(new ProcessStartInfo("sqlite3", "\"" + strDb + "\" \".read '" + strSql + "'\" \"" + strMore + "\"") { UseShellExecute = false }).WaitForExit();
		}

		public void Dispose()
		{
			m_frm.Dispose();
		}

		// FormMain as Main builds it, painted once so that FirstDraw loads the data.
		private static FormMain Open()
		{
			FormMain frm = new FormMain();
			frm.Show();
			frm.zalvevikDayView1.Refresh();
			return frm;
		}

		private zalvevikDayView Restart()
		{
			m_frm.Dispose();
			m_frm = Open();
			return m_frm.zalvevikDayView1;
		}

		private zalvevikDayView View
		{
			get { return m_frm.zalvevikDayView1; }
		}

		private zalvevikAppointmentItem Find(string strID)
		{
			foreach(zalvevikAppointmentItem item in View.Appointments)
				if(item.EntryID == strID)
					return item;
			return null;
		}

		// A point a little inside the slot of the date and time.
		private Point At(DateTime dt, int dy)
		{
			Point pt = View.PointOf(dt);
			pt.Offset(10, dy);
			return pt;
		}

		private static void Call(Control ctl, string strMethod, EventArgs e)
		{
			typeof(Control).GetMethod(strMethod, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(ctl, new object[] { e });
		}

		private void Drag(Point ptFrom, Point ptTo)
		{
			Call(View, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, ptFrom.X, ptFrom.Y, 0));
			Call(View, "OnMouseMove", new MouseEventArgs(MouseButtons.Left, 0, ptTo.X, ptTo.Y, 0));
			Call(View, "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, ptTo.X, ptTo.Y, 0));
		}

		// Acts on the next form shown modally over FormMain.
		private static void WhenShown(Action<Form> act)
		{
			Timer tmr = new Timer();
			tmr.Interval = 100;
			tmr.Tick += delegate
			{
				foreach(Form frm in Application.OpenForms)
					if(!(frm is FormMain) && frm.Visible)
					{
						tmr.Dispose();
						act(frm);
						return;
					}
			};
			tmr.Start();
		}

		[Fact]
		public void LoadShowsTheSeededWeekFromToday()
		{
			Assert.Equal(10, View.Appointments.Count);
			Assert.Equal(4, View.Contacts.Count);
			Assert.Equal(4, View.Locations.Count);
			Assert.Equal(DateTime.Today.AddHours(9), Find("1").Start);
			// The seeded Sunday is the seventh day shown, the last one the query must reach.
			MakeDatabase("INSERT INTO Appointments (StartDateTime, EndDateTime) VALUES ('2004-10-31 09:00:00', '2004-10-31 10:00:00')");
			Assert.Equal(DateTime.Today.AddDays(6).AddHours(9), Restart().Appointments[10].Start);
		}

		[Fact]
		public void MoveAndResizeAreSaved()
		{
			DateTime dt = DateTime.Today.AddHours(9);
			Drag(At(dt.AddMinutes(15), 0), At(dt.AddMinutes(45), 0));
			Drag(At(dt.AddHours(1.5), -1), At(dt.AddHours(2.5), 3));
			Restart();
			Assert.Equal(dt.AddMinutes(30), Find("1").Start);
			Assert.Equal(dt.AddHours(3), Find("1").End);
		}

		[Fact]
		public void NewAppointmentIsInsertedWithItsIdAndTypedText()
		{
			DateTime dt = DateTime.Today.AddHours(7);
			Drag(At(dt, 3), At(dt.AddMinutes(30), 3));
			Assert.Equal("11", View.Appointments[10].EntryID);
			TextBox txt = (TextBox) View.Controls[2];
			txt.Text = "Dentist";
			Call(txt, "OnKeyDown", new KeyEventArgs(Keys.Enter));
			Restart();
			Assert.Equal("Dentist", Find("11").Text);
			Assert.Equal(dt.AddHours(1), Find("11").End);
		}

		[Fact]
		public void EditInTheDetailFormIsSaved()
		{
			string strShown = null;
			WhenShown(delegate(Form frm)
			{
				FormAppointmentDetail frmDetail = (FormAppointmentDetail) frm;
				strShown = frmDetail.TextBoxSubject.Text + "/" + frmDetail.ComboBoxContact.Text + "/" + frmDetail.DateTimePickerEndTime.Value.ToShortTimeString();
				frmDetail.TextBoxSubject.Text = "Budget sign-off";
				frmDetail.ComboBoxContact.SelectedIndex = 0;
				frmDetail.DateTimePickerEndTime.Value = DateTime.Today.AddHours(16);
				frmDetail.ButtonOK.PerformClick();
			});
			Call(View, "OnMouseDoubleClick", new MouseEventArgs(MouseButtons.Left, 2, At(Find("2").Start, 3).X, At(Find("2").Start, 3).Y, 0));
			Assert.Equal("Budget review/Tom Hughes/" + DateTime.Today.AddHours(15).ToShortTimeString(), strShown);
			Restart();
			Assert.Equal("Budget sign-off", Find("2").Text);
			Assert.Equal("0", Find("2").ContactID);
			Assert.Equal(DateTime.Today.AddHours(16), Find("2").End);
		}

		[Fact]
		public void DeleteAsksThenRemovesTheAppointmentForGood()
		{
			Point pt = At(Find("3").Start, 3);
			Call(View, "OnMouseDown", new MouseEventArgs(MouseButtons.Right, 1, pt.X, pt.Y, 0));
			WhenShown(delegate(Form frm)
			{
				foreach(Control ctl in frm.Controls)
					if(ctl.Text.Replace("&", "") == "Yes")
						((Button) ctl).PerformClick();
			});
			m_frm.MenuItemDeleteAppointment.PerformClick();
			Restart();
			Assert.Null(Find("3"));
			Assert.Equal(9, View.Appointments.Count);
		}
	}
}
