using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace Zalvevik.PIM
{
	/// <summary>
	/// Summary description for zalvevikReminderDialog.
	/// </summary>
	public class zalvevikReminderDialog : System.Windows.Forms.Form
	{
		//
		// Possible states on this dialog
		//
		public enum enumReminderState {None, Dismiss, DismissAll, Snooze};

		/// <summary>
		/// The associated appointment.
		/// </summary>
		private zalvevikAppointmentItem m_objAppoint;

		/// <summary>
		/// Current state of the dialog.
		/// </summary>
		private enumReminderState m_enumReminderState;

		private System.Windows.Forms.Label lblText;
		private System.Windows.Forms.Label lblStart;
		private System.Windows.Forms.Button btnDismAll;
		private System.Windows.Forms.Button btnOpen;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.PictureBox pictureBox1;
		private System.Windows.Forms.ComboBox cmbRemind;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;
		private System.Windows.Forms.Label lblLocation;
		private System.Windows.Forms.Button btnDismiss;
		private System.Windows.Forms.Button btnSnooze;
		private System.Windows.Forms.ListView listView1;
		private System.Windows.Forms.ColumnHeader columnHeader1;
		private System.Windows.Forms.ColumnHeader columnHeader2;

		public zalvevikReminderDialog()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

			//
			// Setup the Remind list box with the snooze times btnSnooze_Click knows
			//
			cmbRemind.Items.Add("1 minute");
			cmbRemind.Items.Add("2 minutes");
			cmbRemind.Items.Add("3 minutes");
			cmbRemind.Items.Add("4 minutes");
			cmbRemind.Items.Add("5 minutes");
			cmbRemind.Items.Add("10 minutes");
			cmbRemind.Items.Add("15 minutes");
			cmbRemind.Items.Add("20 minutes");
			cmbRemind.Items.Add("30 minutes");
			cmbRemind.Items.Add("1 hour");
			cmbRemind.Items.Add("6 hours");
			cmbRemind.Items.Add("12 hours");
			cmbRemind.Items.Add("1 day");
			cmbRemind.Items.Add("1 week");

			// Text is set directly. It shows as the default choice, and the user may also type
			// into the combo box.
			cmbRemind.Text		= "5 minutes";

			m_enumReminderState	= enumReminderState.None;
		}

		public zalvevikReminderDialog(zalvevikAppointmentItem objAppoint)
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

			//
			// Remember the appointment
			//
			m_objAppoint		= objAppoint;

			//
			// Setup the Remind combo box
			//
			cmbRemind.Items.Add("1 minute");
			cmbRemind.Items.Add("2 minutes");
			cmbRemind.Items.Add("3 minutes");
			cmbRemind.Items.Add("4 minutes");
			cmbRemind.Items.Add("5 minutes");
			cmbRemind.Items.Add("10 minutes");
			cmbRemind.Items.Add("15 minutes");
			cmbRemind.Items.Add("20 minutes");
			cmbRemind.Items.Add("30 minutes");
			cmbRemind.Items.Add("1 hour");
			cmbRemind.Items.Add("6 hours");
			cmbRemind.Items.Add("12 hours");
			cmbRemind.Items.Add("1 day");
			cmbRemind.Items.Add("1 week");

			// Must equal one of the strings btnSnooze_Click tests for, or Snooze disarms the
			// reminder.
			cmbRemind.Text		= "10 minutes";

			//
			// Display the appointment information
			//
			lblText.Text		= objAppoint.Text;
			lblStart.Text		= "Start time: " + objAppoint.Start.ToLongTimeString();
			lblLocation.Text	= "Location: " + objAppoint.Location;

			lblText.Text		= m_objAppoint.Text;
			lblStart.Text		= "Start time: " + m_objAppoint.Start.ToLongTimeString();
			lblLocation.Text	= "Location: " + m_objAppoint.Location;

			string		strRemind;

			//
			// Format the time that will be displayed in the listview
			//
			if(m_objAppoint.ReminderMinutesBeforeStart == 0)
				strRemind	= "Now";
			else if(m_objAppoint.ReminderMinutesBeforeStart == 1)
				strRemind	= "1 Minute";
			else
				strRemind	= m_objAppoint.ReminderMinutesBeforeStart.ToString() + " Minutes";

			// One entry per column: Subject, then Due in.
			string[] astrSub = new string[2];

			astrSub[0]	= m_objAppoint.Text;
			astrSub[1]	= strRemind;

			ListViewItem listViewItem = new ListViewItem(astrSub);

			this.listView1.Items.Add(listViewItem);

			m_enumReminderState	= enumReminderState.None;
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(zalvevikReminderDialog));
			this.lblText = new System.Windows.Forms.Label();
			this.lblStart = new System.Windows.Forms.Label();
			this.lblLocation = new System.Windows.Forms.Label();
			this.btnDismAll = new System.Windows.Forms.Button();
			this.btnOpen = new System.Windows.Forms.Button();
			this.btnDismiss = new System.Windows.Forms.Button();
			this.label4 = new System.Windows.Forms.Label();
			this.cmbRemind = new System.Windows.Forms.ComboBox();
			this.btnSnooze = new System.Windows.Forms.Button();
			this.pictureBox1 = new System.Windows.Forms.PictureBox();
			this.listView1 = new System.Windows.Forms.ListView();
			this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
			this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
			this.SuspendLayout();
			// 
			// lblText
			// 
			this.lblText.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.lblText.Location = new System.Drawing.Point(40, 16);
			this.lblText.Name = "lblText";
			this.lblText.Size = new System.Drawing.Size(368, 16);
			this.lblText.TabIndex = 1;
			this.lblText.Text = "Text";
			// 
			// lblStart
			// 
			this.lblStart.Location = new System.Drawing.Point(40, 40);
			this.lblStart.Name = "lblStart";
			this.lblStart.Size = new System.Drawing.Size(368, 16);
			this.lblStart.TabIndex = 2;
			this.lblStart.Text = "Start time: ";
			// 
			// lblLocation
			// 
			this.lblLocation.Location = new System.Drawing.Point(40, 56);
			this.lblLocation.Name = "lblLocation";
			this.lblLocation.Size = new System.Drawing.Size(368, 16);
			this.lblLocation.TabIndex = 3;
			this.lblLocation.Text = "Location:";
			// 
			// btnDismAll
			// 
			this.btnDismAll.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.btnDismAll.Location = new System.Drawing.Point(16, 208);
			this.btnDismAll.Name = "btnDismAll";
			this.btnDismAll.Size = new System.Drawing.Size(88, 24);
			this.btnDismAll.TabIndex = 5;
			this.btnDismAll.Text = "Dismiss &All";
			this.btnDismAll.Click += new System.EventHandler(this.btnDismAll_Click);
			// 
			// btnOpen
			// 
			this.btnOpen.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.btnOpen.Location = new System.Drawing.Point(232, 208);
			this.btnOpen.Name = "btnOpen";
			this.btnOpen.Size = new System.Drawing.Size(88, 24);
			this.btnOpen.TabIndex = 6;
			this.btnOpen.Text = "&Open Item";
			this.btnOpen.Click += new System.EventHandler(this.btnOpen_Click);
			// 
			// btnDismiss
			// 
			this.btnDismiss.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.btnDismiss.Location = new System.Drawing.Point(328, 208);
			this.btnDismiss.Name = "btnDismiss";
			this.btnDismiss.Size = new System.Drawing.Size(88, 24);
			this.btnDismiss.TabIndex = 7;
			this.btnDismiss.Text = "&Dismiss";
			this.btnDismiss.Click += new System.EventHandler(this.btnDismiss_Click);
			// 
			// label4
			// 
			this.label4.Location = new System.Drawing.Point(16, 248);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(232, 16);
			this.label4.TabIndex = 8;
			this.label4.Text = "Click snooze to be reminded again in:";
			// 
			// cmbRemind
			// 
			this.cmbRemind.Location = new System.Drawing.Point(16, 272);
			this.cmbRemind.Name = "cmbRemind";
			this.cmbRemind.Size = new System.Drawing.Size(272, 21);
			this.cmbRemind.TabIndex = 9;
			this.cmbRemind.Text = "comboBox1";
			// 
			// btnSnooze
			// 
			this.btnSnooze.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.btnSnooze.Location = new System.Drawing.Point(304, 272);
			this.btnSnooze.Name = "btnSnooze";
			this.btnSnooze.Size = new System.Drawing.Size(112, 24);
			this.btnSnooze.TabIndex = 10;
			this.btnSnooze.Text = "&Snooze";
			this.btnSnooze.Click += new System.EventHandler(this.btnSnooze_Click);
			// 
			// pictureBox1
			// 
			this.pictureBox1.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox1.Image")));
			this.pictureBox1.Location = new System.Drawing.Point(16, 16);
			this.pictureBox1.Name = "pictureBox1";
			this.pictureBox1.Size = new System.Drawing.Size(16, 16);
			this.pictureBox1.TabIndex = 11;
			this.pictureBox1.TabStop = false;
			// 
			// listView1
			// 
			this.listView1.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
																						this.columnHeader1,
																						this.columnHeader2});
			this.listView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
			this.listView1.Location = new System.Drawing.Point(16, 88);
			this.listView1.Name = "listView1";
			this.listView1.Size = new System.Drawing.Size(408, 104);
			this.listView1.TabIndex = 12;
			this.listView1.View = System.Windows.Forms.View.Details;
			// 
			// columnHeader1
			// 
			this.columnHeader1.Text = "Subject";
			this.columnHeader1.Width = 220;
			// 
			// columnHeader2
			// 
			this.columnHeader2.Text = "Due in";
			this.columnHeader2.Width = 180;
			// 
			// zalvevikReminderDialog
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(434, 311);
			this.Controls.Add(this.listView1);
			this.Controls.Add(this.pictureBox1);
			this.Controls.Add(this.btnSnooze);
			this.Controls.Add(this.cmbRemind);
			this.Controls.Add(this.label4);
			this.Controls.Add(this.btnDismiss);
			this.Controls.Add(this.btnOpen);
			this.Controls.Add(this.btnDismAll);
			this.Controls.Add(this.lblLocation);
			this.Controls.Add(this.lblStart);
			this.Controls.Add(this.lblText);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "zalvevikReminderDialog";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "1 Reminder";
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// Lowers ReminderMinutesBeforeStart by the chosen amount, which pushes the due time later
		/// by that amount. The value may go below zero, meaning after Start. The combo text must
		/// match an entry exactly.
		/// </summary>
		private void btnSnooze_Click(object sender, System.EventArgs e)
		{
			//
			// Prepare the time for the snooze
			//
			if(this.cmbRemind.Text == "1 minute")
			{
				m_objAppoint.ReminderMinutesBeforeStart	-= 1;
			}
			else if(this.cmbRemind.Text == "2 minutes")
			{
				m_objAppoint.ReminderMinutesBeforeStart	-= 2;
			}
			else if(this.cmbRemind.Text == "3 minutes")
			{
				m_objAppoint.ReminderMinutesBeforeStart	-= 3;
			}
			else if(this.cmbRemind.Text == "4 minutes")
			{
				m_objAppoint.ReminderMinutesBeforeStart	-= 4;
			}
			else if(this.cmbRemind.Text == "5 minutes")
			{
				m_objAppoint.ReminderMinutesBeforeStart	-= 5;
			}
			else if(this.cmbRemind.Text == "10 minutes")
			{
				m_objAppoint.ReminderMinutesBeforeStart	-= 10;
			}
			else if(this.cmbRemind.Text == "15 minutes")
			{
				m_objAppoint.ReminderMinutesBeforeStart	-= 15;
			}
			else if(this.cmbRemind.Text == "20 minutes")
			{
				m_objAppoint.ReminderMinutesBeforeStart	-= 20;
			}
			else if(this.cmbRemind.Text == "30 minutes")
			{
				m_objAppoint.ReminderMinutesBeforeStart	-= 30;
			}
			else if(this.cmbRemind.Text == "1 hour")
			{
				m_objAppoint.ReminderMinutesBeforeStart	-= 60;
			}
			else if(this.cmbRemind.Text == "6 hours")
			{
				m_objAppoint.ReminderMinutesBeforeStart	-= 360;
			}
			else if(this.cmbRemind.Text == "12 hours")
			{
				m_objAppoint.ReminderMinutesBeforeStart	-= 720;
			}
			else if(this.cmbRemind.Text == "1 day")
			{
				m_objAppoint.ReminderMinutesBeforeStart	-= 1440;
			}
			else if(this.cmbRemind.Text == "1 week")
			{
				m_objAppoint.ReminderMinutesBeforeStart	-= 10080;
			}
			else
			{
				// Any other text, such as typed input, disarms the reminder instead.
				m_objAppoint.ReminderSet				= false;
				m_objAppoint.ReminderMinutesBeforeStart	= 0;
			}

			this.m_enumReminderState = enumReminderState.Snooze;
			// The Appointment setter only adds rows, so the list is emptied here before the dialog
			// is reused.
			listView1.Items.Clear();
			this.Close();
		}

		/// <summary>
		/// Disarms the appointment and empties the list but leaves the dialog open. Open Item then
		/// does nothing.
		/// </summary>
		private void btnDismiss_Click(object sender, System.EventArgs e)
		{
			m_objAppoint.ReminderSet	= false;
			m_objAppoint.ReminderMinutesBeforeStart = 0;
			if(this.listView1.Items.Count > 0)
			{
				listView1.Items.Clear();
			}
		}

		/// <summary>
		/// Acts on this dialog's one appointment, the same as Dismiss.
		/// </summary>
		private void btnDismAll_Click(object sender, System.EventArgs e)
		{

			m_objAppoint.ReminderSet	= false;
			m_objAppoint.ReminderMinutesBeforeStart = 0;
			if(this.listView1.Items.Count > 0)
			{
				listView1.Items.Clear();
			}
		}
         
		private void btnOpen_Click(object sender, System.EventArgs e)
		{
			// An empty list means the appointment was dismissed or snoozed, so nothing is opened.
			if(this.listView1.Items.Count > 0)
			{
				zalvevikAppointmentDialog dlg		= new zalvevikAppointmentDialog(m_objAppoint);

				if(m_objAppoint.Text.Length > 0)
					dlg.Text				= "Appointment - " + m_objAppoint.Text;

				if(dlg.ShowDialog() == DialogResult.OK)
				{
					// Only this dialog's reference is replaced. ReminderState is not changed.
					m_objAppoint		= dlg.Appointment;
				}

				dlg.Dispose();
			}
		}

		/// <summary>
		/// The dialog is reused for each alarm, so the caller resets the state before every
		/// ShowDialog.
		/// </summary>
		public void ClearState()
		{
			m_enumReminderState	= enumReminderState.None;
		}

		/// <summary>
		/// Current state of the dialog upon close.
		/// </summary>
		public enumReminderState ReminderState
		{
			get { return this.m_enumReminderState; }
			set { this.m_enumReminderState = value; }
		}

		/// <summary>
		/// Determines which appointment should be used.
		/// </summary>
		public zalvevikAppointmentItem Appointment
		{
			get { return this.m_objAppoint; }
			// Adds a row without clearing earlier ones. A null value throws on the first label.
			set
			{
				this.m_objAppoint	= value;

				lblText.Text			= m_objAppoint.Text;
				lblStart.Text			= "Start time: " + m_objAppoint.Start.ToLongTimeString();
				lblLocation.Text		= "Location: " + m_objAppoint.Location;

				string		strRemind;

				//
				// Format the time that will be displayed in the listview
				//
				if(m_objAppoint.ReminderMinutesBeforeStart == 0)
					strRemind	= "Now";
				else if(m_objAppoint.ReminderMinutesBeforeStart == 1)
					strRemind	= "1 Minute";
				else
					strRemind	= m_objAppoint.ReminderMinutesBeforeStart.ToString() + " Minutes";

				string[] astrSub = new string[2];

				astrSub[0]	= m_objAppoint.Text;
				astrSub[1]	= strRemind;

				ListViewItem listViewItem = new ListViewItem(astrSub);

				this.listView1.Items.Add(listViewItem);

			}
		}
	}
}
