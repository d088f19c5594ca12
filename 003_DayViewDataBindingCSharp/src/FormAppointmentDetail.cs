using System;
using System.Drawing;
using System.Windows.Forms;
using Zalvevik.PIM;

namespace DayViewDataBindingCSharp
{
	/// <summary>
	/// Shows the appointment that FormMain's EditAppointment hands over: its start and end, the
	/// all-day flag, the subject, and the contact and location picked from the day view's lists
	/// (0 is none). OK writes the edits into the appointment at FormMain's intAppointment2Edit
	/// and saves it through SaveAppointment2Table; Cancel changes nothing.
	/// </summary>
	public class FormAppointmentDetail : System.Windows.Forms.Form
	{
		#region fields
		public int intContactIDStart;
		public int intLocationIDStart;
		internal TextBox TextBoxSubject = new TextBox();
		internal DateTimePicker DateTimePickerStartDate = new DateTimePicker();
		internal DateTimePicker DateTimePickerStartTime = new DateTimePicker();
		internal DateTimePicker DateTimePickerEndDate = new DateTimePicker();
		internal DateTimePicker DateTimePickerEndTime = new DateTimePicker();
		internal CheckBox CheckBoxAllDay = new CheckBox();
		internal ComboBox ComboBoxContact = new ComboBox();
		internal ComboBox ComboBoxLocation = new ComboBox();
		internal Button ButtonOK = new Button();
		internal Button ButtonCancel = new Button();
		private FormMain m_frmMain;
		#endregion

		public FormAppointmentDetail(FormMain frmMain)
		{
			m_frmMain = frmMain;
			InitializeComponent();
		}

		private void InitializeComponent()
		{
			AddRow("Subject:", 12, TextBoxSubject, 264, 80);
			AddRow("Start:", 44, DateTimePickerStartDate, 120, 80);
			AddRow("", 44, DateTimePickerStartTime, 136, 208);
			AddRow("End:", 76, DateTimePickerEndDate, 120, 80);
			AddRow("", 76, DateTimePickerEndTime, 136, 208);
			AddRow("", 108, CheckBoxAllDay, 160, 80);
			AddRow("Contact:", 140, ComboBoxContact, 264, 80);
			AddRow("Location:", 172, ComboBoxLocation, 264, 80);
			AddRow("", 212, ButtonOK, 75, 188);
			AddRow("", 212, ButtonCancel, 75, 269);
			this.DateTimePickerStartDate.Format = DateTimePickerFormat.Short;
			this.DateTimePickerEndDate.Format = DateTimePickerFormat.Short;
			this.DateTimePickerStartTime.Format = DateTimePickerFormat.Time;
			this.DateTimePickerStartTime.ShowUpDown = true;
			this.DateTimePickerEndTime.Format = DateTimePickerFormat.Time;
			this.DateTimePickerEndTime.ShowUpDown = true;
			this.CheckBoxAllDay.Text = "All day event";
			this.ComboBoxContact.DropDownStyle = ComboBoxStyle.DropDownList;
			this.ComboBoxLocation.DropDownStyle = ComboBoxStyle.DropDownList;
			this.ButtonOK.Text = "OK";
			this.ButtonOK.DialogResult = DialogResult.OK;
			this.ButtonOK.Click += new System.EventHandler(this.ButtonOK_Click);
			this.ButtonCancel.Text = "Cancel";
			this.ButtonCancel.DialogResult = DialogResult.Cancel;
			this.AcceptButton = this.ButtonOK;
			this.CancelButton = this.ButtonCancel;
			this.ClientSize = new Size(360, 248);
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.ShowInTaskbar = false;
			this.StartPosition = FormStartPosition.CenterParent;
			this.Text = "Appointment Detail";
			this.Load += new System.EventHandler(this.FormAppointmentDetail_Load);
		}

		/// <summary>
		/// Places a control on a row, with its label (if any) on the left.
		/// </summary>
		private void AddRow(string strLabel, int nTop, Control ctl, int nWidth, int nLeft)
		{
			if(strLabel != "")
			{
				Label lbl = new Label();
				lbl.Text = strLabel;
				lbl.SetBounds(12, nTop + 3, 68, 20);
				this.Controls.Add(lbl);
			}
			ctl.SetBounds(nLeft, nTop, nWidth, ctl is Button ? 24 : 20);
			this.Controls.Add(ctl);
		}

		private void FormAppointmentDetail_Load(object sender, System.EventArgs e)
		{
			ComboBoxContact.Items.Add("(none)");
			ComboBoxContact.SelectedIndex = 0;
			foreach(zalvevikContactItem zalvevikContact in m_frmMain.zalvevikDayView1.Contacts)
			{
				ComboBoxContact.Items.Add(zalvevikContact.Label());
				if(zalvevikContact.RecordID == intContactIDStart)
					ComboBoxContact.SelectedIndex = ComboBoxContact.Items.Count - 1;
			}
			ComboBoxLocation.Items.Add("(none)");
			ComboBoxLocation.SelectedIndex = 0;
			foreach(zalvevikLocationItem zalvevikLocation in m_frmMain.zalvevikDayView1.Locations)
			{
				ComboBoxLocation.Items.Add(zalvevikLocation.Title);
				if(zalvevikLocation.RecordID == intLocationIDStart)
					ComboBoxLocation.SelectedIndex = ComboBoxLocation.Items.Count - 1;
			}
		}

		private void ButtonOK_Click(object sender, System.EventArgs e)
		{
			zalvevikAppointmentItem zalvevikAppt = m_frmMain.zalvevikDayView1.Appointments[m_frmMain.intAppointment2Edit];
			// Entry 0 of each list is "(none)"; the others follow the day view's collections.
			int intContactID = ComboBoxContact.SelectedIndex > 0 ? m_frmMain.zalvevikDayView1.Contacts[ComboBoxContact.SelectedIndex - 1].RecordID : 0;
			int intLocationID = ComboBoxLocation.SelectedIndex > 0 ? m_frmMain.zalvevikDayView1.Locations[ComboBoxLocation.SelectedIndex - 1].RecordID : 0;
			zalvevikAppt.Start = DateTimePickerStartDate.Value.Date + DateTimePickerStartTime.Value.TimeOfDay;
			zalvevikAppt.End = DateTimePickerEndDate.Value.Date + DateTimePickerEndTime.Value.TimeOfDay;
			zalvevikAppt.AllDayEvent = CheckBoxAllDay.Checked;
			zalvevikAppt.Text = TextBoxSubject.Text;
			zalvevikAppt.ContactID = intContactID.ToString();
			zalvevikAppt.LocationID = intLocationID.ToString();
			m_frmMain.SaveAppointment2Table(zalvevikAppt);
		}
	}
}
