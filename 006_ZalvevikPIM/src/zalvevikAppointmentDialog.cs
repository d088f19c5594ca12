using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace Zalvevik.PIM
{
	/// <summary>
	/// The default appointment dialog: edits the subject, location, start and end, the all day
	/// flag and the body of an appointment. OK writes the edits into the appointment; Cancel
	/// leaves it as it was.
	/// </summary>
	public class zalvevikAppointmentDialog : System.Windows.Forms.Form
	{
		/// <summary>
		/// The appointment being edited.
		/// </summary>
		private zalvevikAppointmentItem m_objAppoint;

		private System.Windows.Forms.Label lblSubject;
		private System.Windows.Forms.TextBox txtSubject;
		private System.Windows.Forms.Label lblLocation;
		private System.Windows.Forms.TextBox txtLocation;
		private System.Windows.Forms.Label lblStart;
		private System.Windows.Forms.DateTimePicker dtpStartDate;
		private System.Windows.Forms.DateTimePicker dtpStartTime;
		private System.Windows.Forms.Label lblEnd;
		private System.Windows.Forms.DateTimePicker dtpEndDate;
		private System.Windows.Forms.DateTimePicker dtpEndTime;
		private System.Windows.Forms.CheckBox chkAllDay;
		private System.Windows.Forms.TextBox txtBody;
		private System.Windows.Forms.Button btnOK;
		private System.Windows.Forms.Button btnCancel;

		public zalvevikAppointmentDialog(zalvevikAppointmentItem objAppoint)
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

			m_objAppoint			= objAppoint;

			//
			// Display the appointment information
			//
			txtSubject.Text			= objAppoint.Text;
			txtLocation.Text		= objAppoint.Location;
			dtpStartDate.Value		= objAppoint.Start;
			dtpStartTime.Value		= objAppoint.Start;
			dtpEndDate.Value		= objAppoint.End;
			dtpEndTime.Value		= objAppoint.End;
			chkAllDay.Checked		= objAppoint.AllDayEvent;
			txtBody.Text			= objAppoint.Body;
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.lblSubject = new System.Windows.Forms.Label();
			this.txtSubject = new System.Windows.Forms.TextBox();
			this.lblLocation = new System.Windows.Forms.Label();
			this.txtLocation = new System.Windows.Forms.TextBox();
			this.lblStart = new System.Windows.Forms.Label();
			this.dtpStartDate = new System.Windows.Forms.DateTimePicker();
			this.dtpStartTime = new System.Windows.Forms.DateTimePicker();
			this.lblEnd = new System.Windows.Forms.Label();
			this.dtpEndDate = new System.Windows.Forms.DateTimePicker();
			this.dtpEndTime = new System.Windows.Forms.DateTimePicker();
			this.chkAllDay = new System.Windows.Forms.CheckBox();
			this.txtBody = new System.Windows.Forms.TextBox();
			this.btnOK = new System.Windows.Forms.Button();
			this.btnCancel = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// lblSubject
			// 
			this.lblSubject.Location = new System.Drawing.Point(16, 16);
			this.lblSubject.Name = "lblSubject";
			this.lblSubject.Size = new System.Drawing.Size(64, 16);
			this.lblSubject.Text = "Subject:";
			// 
			// txtSubject
			// 
			this.txtSubject.Location = new System.Drawing.Point(88, 13);
			this.txtSubject.Name = "txtSubject";
			this.txtSubject.Size = new System.Drawing.Size(320, 20);
			this.txtSubject.TabIndex = 0;
			// 
			// lblLocation
			// 
			this.lblLocation.Location = new System.Drawing.Point(16, 44);
			this.lblLocation.Name = "lblLocation";
			this.lblLocation.Size = new System.Drawing.Size(64, 16);
			this.lblLocation.Text = "Location:";
			// 
			// txtLocation
			// 
			this.txtLocation.Location = new System.Drawing.Point(88, 41);
			this.txtLocation.Name = "txtLocation";
			this.txtLocation.Size = new System.Drawing.Size(320, 20);
			this.txtLocation.TabIndex = 1;
			// 
			// lblStart
			// 
			this.lblStart.Location = new System.Drawing.Point(16, 80);
			this.lblStart.Name = "lblStart";
			this.lblStart.Size = new System.Drawing.Size(64, 16);
			this.lblStart.Text = "Start time:";
			// 
			// dtpStartDate
			// 
			this.dtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Short;
			this.dtpStartDate.Location = new System.Drawing.Point(88, 77);
			this.dtpStartDate.Name = "dtpStartDate";
			this.dtpStartDate.Size = new System.Drawing.Size(112, 20);
			this.dtpStartDate.TabIndex = 2;
			// 
			// dtpStartTime
			// 
			this.dtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Time;
			this.dtpStartTime.Location = new System.Drawing.Point(208, 77);
			this.dtpStartTime.Name = "dtpStartTime";
			this.dtpStartTime.ShowUpDown = true;
			this.dtpStartTime.Size = new System.Drawing.Size(96, 20);
			this.dtpStartTime.TabIndex = 3;
			// 
			// lblEnd
			// 
			this.lblEnd.Location = new System.Drawing.Point(16, 108);
			this.lblEnd.Name = "lblEnd";
			this.lblEnd.Size = new System.Drawing.Size(64, 16);
			this.lblEnd.Text = "End time:";
			// 
			// dtpEndDate
			// 
			this.dtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Short;
			this.dtpEndDate.Location = new System.Drawing.Point(88, 105);
			this.dtpEndDate.Name = "dtpEndDate";
			this.dtpEndDate.Size = new System.Drawing.Size(112, 20);
			this.dtpEndDate.TabIndex = 4;
			// 
			// dtpEndTime
			// 
			this.dtpEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Time;
			this.dtpEndTime.Location = new System.Drawing.Point(208, 105);
			this.dtpEndTime.Name = "dtpEndTime";
			this.dtpEndTime.ShowUpDown = true;
			this.dtpEndTime.Size = new System.Drawing.Size(96, 20);
			this.dtpEndTime.TabIndex = 5;
			// 
			// chkAllDay
			// 
			this.chkAllDay.Location = new System.Drawing.Point(320, 78);
			this.chkAllDay.Name = "chkAllDay";
			this.chkAllDay.Size = new System.Drawing.Size(96, 18);
			this.chkAllDay.TabIndex = 6;
			this.chkAllDay.Text = "All day event";
			// 
			// txtBody
			// 
			this.txtBody.Location = new System.Drawing.Point(16, 140);
			this.txtBody.Multiline = true;
			this.txtBody.Name = "txtBody";
			this.txtBody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
			this.txtBody.Size = new System.Drawing.Size(392, 112);
			this.txtBody.TabIndex = 7;
			// 
			// btnOK
			// 
			this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.btnOK.Location = new System.Drawing.Point(232, 264);
			this.btnOK.Name = "btnOK";
			this.btnOK.Size = new System.Drawing.Size(80, 24);
			this.btnOK.TabIndex = 8;
			this.btnOK.Text = "OK";
			this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
			// 
			// btnCancel
			// 
			this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnCancel.Location = new System.Drawing.Point(328, 264);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new System.Drawing.Size(80, 24);
			this.btnCancel.TabIndex = 9;
			this.btnCancel.Text = "Cancel";
			// 
			// zalvevikAppointmentDialog
			// 
			this.AcceptButton = this.btnOK;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.CancelButton = this.btnCancel;
			this.ClientSize = new System.Drawing.Size(424, 301);
			this.Controls.Add(this.btnCancel);
			this.Controls.Add(this.btnOK);
			this.Controls.Add(this.txtBody);
			this.Controls.Add(this.chkAllDay);
			this.Controls.Add(this.dtpEndTime);
			this.Controls.Add(this.dtpEndDate);
			this.Controls.Add(this.lblEnd);
			this.Controls.Add(this.dtpStartTime);
			this.Controls.Add(this.dtpStartDate);
			this.Controls.Add(this.lblStart);
			this.Controls.Add(this.txtLocation);
			this.Controls.Add(this.lblLocation);
			this.Controls.Add(this.txtSubject);
			this.Controls.Add(this.lblSubject);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "zalvevikAppointmentDialog";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Appointment";
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// Writes the edits into the appointment: the dates from the date pickers, the times of
		/// day from the time pickers.
		/// </summary>
		private void btnOK_Click(object sender, System.EventArgs e)
		{
			m_objAppoint.Text			= txtSubject.Text;
			m_objAppoint.Location		= txtLocation.Text;
			m_objAppoint.Start			= dtpStartDate.Value.Date + dtpStartTime.Value.TimeOfDay;
			m_objAppoint.End			= dtpEndDate.Value.Date + dtpEndTime.Value.TimeOfDay;
			m_objAppoint.AllDayEvent	= chkAllDay.Checked;
			m_objAppoint.Body			= txtBody.Text;
		}

		/// <summary>
		/// The appointment, with the edits after OK.
		/// </summary>
		public zalvevikAppointmentItem Appointment
		{
			get { return this.m_objAppoint; }
		}
	}
}
