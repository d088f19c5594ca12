/*
 * Binds a day-view calendar control to an Access database over OleDb. On Load it opens one
 * connection to a .mdb file beside the executable, or one the user picks. It then shifts every
 * appointment's dates so the sample data stays near today. When the control first draws, it sets a
 * seven-day range from now and fills contacts, locations and appointments from their tables.
 * Control events then write back: new appointments are inserted and take the database identity,
 * moves and text edits update their row, and the context menu edits or deletes. All queries share
 * one connection, one command and one reader, so each reader is closed before the next command
 * runs.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.IO;
using System.Data;
using System.Data.OleDb;
using System.Diagnostics;
using Microsoft.Win32;
using Zalvevik.WinControl.DayView;
using Zalvevik.PIM;

namespace DayViewDataBindingCSharp
{
	///<summary>
	/// Main Class Definition
	/// Contains the following:
	///		Main:  Entry point to allow the project to be run as an executable
	///		zalvevikDayView1_FirstDraw: Event handler to load the data into the
	///			zalvevikDayView control immediatly after the form is shown
	///</summary>
	public class FormMain : System.Windows.Forms.Form
	{
		#region fields
		internal System.Windows.Forms.Button ButtonInfo;
		/// <summary>
		/// No items are added to this menu; zalvevikDayView1_MouseDown assigns it when the right
		/// button goes down over empty space.
		/// </summary>
		internal System.Windows.Forms.ContextMenu ContextMenuBlank;
		internal System.Windows.Forms.OpenFileDialog OpenFileDialogData;
		/// <summary>
		/// Both items act on the appointment index held in m_intAppointment2Edit.
		/// </summary>
		internal System.Windows.Forms.ContextMenu ContextMenuAppointment;
		internal System.Windows.Forms.MenuItem MenuItemEditAppointment;
		internal System.Windows.Forms.MenuItem MenuItemDeleteAppointment;
		private System.Windows.Forms.Label label1;
		/// <summary>
		/// Its events are wired in InitializeComponent to the handlers in the control events region
		/// below.
		/// </summary>
		internal Zalvevik.WinControl.DayView.zalvevikDayView zalvevikDayView1;
		/// <summary>
		///		Required designer variable.
		///</summary>
		private System.ComponentModel.Container components = null;
		#endregion
		#region Standard Classes
		/// <summary>
		///		Construction.
		///</summary>
		public FormMain()
		{
			//
			// Required for Windows Form implementation
			//
			InitializeComponent();
			
			System.Windows.Forms.Application.EnableVisualStyles();
		}
		/// <summary>
		///		Clean up any resources that are being used.
		///</summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				// The connection is opened in FormMain_Load and stays open for the life of the
				// form; this is the only place it is closed.
				m_odbConn.Close();					//Close the database connection
				// no need to save the .mdb file as this sample does NOT make any changes the the file structure
				if( components != null )
					components.Dispose();
			}
			base.Dispose( disposing );
		}

		#endregion
		#region Windows Form Designer generated code

		/// <summary>
		///		Required method for Designer support - do not modify
		///		the contents of this method with the code editor!
		///</summary>
		private void InitializeComponent()
		{
			this.ButtonInfo = new System.Windows.Forms.Button();
			this.ContextMenuBlank = new System.Windows.Forms.ContextMenu();
			this.OpenFileDialogData = new System.Windows.Forms.OpenFileDialog();
			this.ContextMenuAppointment = new System.Windows.Forms.ContextMenu();
			this.MenuItemEditAppointment = new System.Windows.Forms.MenuItem();
			this.MenuItemDeleteAppointment = new System.Windows.Forms.MenuItem();
			this.label1 = new System.Windows.Forms.Label();
			this.zalvevikDayView1 = new Zalvevik.WinControl.DayView.zalvevikDayView();
			this.SuspendLayout();
			// 
			// ButtonInfo
			// 
			this.ButtonInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.ButtonInfo.Location = new System.Drawing.Point(696, 16);
			this.ButtonInfo.Name = "ButtonInfo";
			this.ButtonInfo.Size = new System.Drawing.Size(72, 32);
			this.ButtonInfo.TabIndex = 4;
			this.ButtonInfo.Text = "Learn More";
			this.ButtonInfo.Click += new System.EventHandler(this.ButtonInfo_Click);
			// 
			// ContextMenuAppointment
			// 
			this.ContextMenuAppointment.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																									this.MenuItemEditAppointment,
																									this.MenuItemDeleteAppointment});
			// 
			// MenuItemEditAppointment
			// 
			this.MenuItemEditAppointment.Index = 0;
			this.MenuItemEditAppointment.Text = "Edit Appointment";
			this.MenuItemEditAppointment.Click += new System.EventHandler(this.MenuItemEditAppointment_Click);
			// 
			// MenuItemDeleteAppointment
			// 
			this.MenuItemDeleteAppointment.Index = 1;
			this.MenuItemDeleteAppointment.Text = "Delete Appointment";
			this.MenuItemDeleteAppointment.Click += new System.EventHandler(this.MenuItemDeleteAppointment_Click);
			// 
			// label1
			// 
			this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.label1.Location = new System.Drawing.Point(6, 5);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(650, 60);
			this.label1.TabIndex = 6;
			this.label1.Text = @"This databinding demo illustrates the connection of the zalvevikDayView control to a database. To move or resize an appointment click and drag the side, top, or bottom of the appointment. To edit the appointment detail double click or right mouse click on the appointment.  Right mouse click to delete an appointment.  Please press the Learn More button for detailed information on databinding the zalvevikDayView control.";
			// 
			// zalvevikDayView1
			// 
			this.zalvevikDayView1.AllDayBackColor = System.Drawing.Color.FromArgb(((System.Byte)(95)), ((System.Byte)(158)), ((System.Byte)(160)));
			this.zalvevikDayView1.AllDayBackColorTo = System.Drawing.Color.FromArgb(((System.Byte)(176)), ((System.Byte)(196)), ((System.Byte)(222)));
			this.zalvevikDayView1.AllDayFillType = Zalvevik.enumFillType.TwoColorLeftToRightInverted;
			this.zalvevikDayView1.AppointmentBackColor = System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(255)), ((System.Byte)(255)));
			this.zalvevikDayView1.AppointmentDialog = false;
			this.zalvevikDayView1.BackColor = System.Drawing.Color.FromArgb(((System.Byte)(220)), ((System.Byte)(220)), ((System.Byte)(220)));
			this.zalvevikDayView1.BarBottomColor = System.Drawing.Color.FromArgb(((System.Byte)(169)), ((System.Byte)(169)), ((System.Byte)(169)));
			this.zalvevikDayView1.BarTopColor = System.Drawing.Color.FromArgb(((System.Byte)(70)), ((System.Byte)(130)), ((System.Byte)(180)));
			this.zalvevikDayView1.BorderColor = System.Drawing.Color.FromArgb(((System.Byte)(70)), ((System.Byte)(130)), ((System.Byte)(180)));
			this.zalvevikDayView1.ColumnSepColor = System.Drawing.Color.FromArgb(((System.Byte)(70)), ((System.Byte)(130)), ((System.Byte)(180)));
			this.zalvevikDayView1.ColumnSepColorTo = System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(255)), ((System.Byte)(255)));
			this.zalvevikDayView1.ColumnSepWidth = 1;
			this.zalvevikDayView1.CurrentDayFillType = Zalvevik.enumFillType.TwoColorLeftToRight;
			this.zalvevikDayView1.CurrentShadowColor = System.Drawing.Color.FromArgb(((System.Byte)(240)), ((System.Byte)(230)), ((System.Byte)(140)));
			this.zalvevikDayView1.CurrentTimeColor = System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(215)), ((System.Byte)(0)));
			this.zalvevikDayView1.Date = new System.DateTime(2004, 10, 25, 0, 0, 0, 0);
			this.zalvevikDayView1.DateEnd = new System.DateTime(2004, 10, 31, 0, 0, 0, 0);
			this.zalvevikDayView1.DateFormat = "d             M n/Y";
			this.zalvevikDayView1.Days = 7;
			this.zalvevikDayView1.DisplayColumns = 5;
			this.zalvevikDayView1.DisplayContact = true;
			this.zalvevikDayView1.DisplayCurrentDate = false;
			this.zalvevikDayView1.DisplayLocation = true;
			this.zalvevikDayView1.DisplayTime = true;
			this.zalvevikDayView1.DragLineColor = System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(255)), ((System.Byte)(255)));
			this.zalvevikDayView1.Font = new System.Drawing.Font("Verdana", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.zalvevikDayView1.ForeColor = System.Drawing.Color.FromArgb(((System.Byte)(178)), ((System.Byte)(34)), ((System.Byte)(34)));
			this.zalvevikDayView1.HeaderBackColor = System.Drawing.Color.FromArgb(((System.Byte)(224)), ((System.Byte)(224)), ((System.Byte)(224)));
			this.zalvevikDayView1.HeaderBackColorTo = System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(255)), ((System.Byte)(255)));
			this.zalvevikDayView1.HeaderBorder = Zalvevik.enumBorderType.ActiveControl;
			this.zalvevikDayView1.HeaderFillType = Zalvevik.enumFillType.TwoColorTopToBottom;
			this.zalvevikDayView1.HeaderFont = new System.Drawing.Font("Verdana", 10F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.zalvevikDayView1.HeaderForeColor = System.Drawing.Color.FromArgb(((System.Byte)(112)), ((System.Byte)(128)), ((System.Byte)(144)));
			this.zalvevikDayView1.HeaderHeight = 50;
			this.zalvevikDayView1.HeaderWordWrap = true;
			this.zalvevikDayView1.HourFont = new System.Drawing.Font("Verdana", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.zalvevikDayView1.Location = new System.Drawing.Point(0, 64);
			this.zalvevikDayView1.MergeInfoLine = true;
			this.zalvevikDayView1.MultipleSelect = true;
			this.zalvevikDayView1.Name = "zalvevikDayView1";
			this.zalvevikDayView1.NonPrimeColor = System.Drawing.Color.FromArgb(((System.Byte)(245)), ((System.Byte)(245)), ((System.Byte)(245)));
			this.zalvevikDayView1.PrimeTimeColor = System.Drawing.Color.FromArgb(((System.Byte)(211)), ((System.Byte)(211)), ((System.Byte)(211)));
			this.zalvevikDayView1.PrintFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.zalvevikDayView1.SelectedBackColor = System.Drawing.Color.FromArgb(((System.Byte)(128)), ((System.Byte)(128)), ((System.Byte)(128)));
			this.zalvevikDayView1.SelectedTimeColor = System.Drawing.Color.FromArgb(((System.Byte)(169)), ((System.Byte)(169)), ((System.Byte)(169)));
			this.zalvevikDayView1.Size = new System.Drawing.Size(784, 488);
			this.zalvevikDayView1.TabIndex = 7;
			this.zalvevikDayView1.TaskBarColor = System.Drawing.Color.FromArgb(((System.Byte)(0)), ((System.Byte)(0)), ((System.Byte)(139)));
			this.zalvevikDayView1.TimeBackColor = System.Drawing.Color.FromArgb(((System.Byte)(211)), ((System.Byte)(211)), ((System.Byte)(211)));
			this.zalvevikDayView1.TimeBackColorTo = System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(255)), ((System.Byte)(255)));
			this.zalvevikDayView1.TimeBorder = Zalvevik.enumBorderType.ActiveControl;
			this.zalvevikDayView1.TimeFillType = Zalvevik.enumFillType.OneColor;
			this.zalvevikDayView1.TimeFont = new System.Drawing.Font("Verdana", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.zalvevikDayView1.TimeIncrement = 30;
			this.zalvevikDayView1.TitleBackColor = System.Drawing.Color.FromArgb(((System.Byte)(224)), ((System.Byte)(224)), ((System.Byte)(224)));
			this.zalvevikDayView1.TitleBackColorTo = System.Drawing.Color.FromArgb(((System.Byte)(255)), ((System.Byte)(255)), ((System.Byte)(255)));
			this.zalvevikDayView1.TitleBorder = Zalvevik.enumBorderType.ActiveControl;
			this.zalvevikDayView1.TitleFillType = Zalvevik.enumFillType.TwoColorLeftToRightInverted;
			this.zalvevikDayView1.TitleFont = new System.Drawing.Font("Copperplate Gothic Light", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.zalvevikDayView1.TitleForeColor = System.Drawing.Color.FromArgb(((System.Byte)(178)), ((System.Byte)(34)), ((System.Byte)(34)));
			this.zalvevikDayView1.TitleText = "XYZ Company";
			this.zalvevikDayView1.TitleWordWrap = true;
			this.zalvevikDayView1.VertScrollValue = 14;
			this.zalvevikDayView1.MouseDown += new System.Windows.Forms.MouseEventHandler(this.zalvevikDayView1_MouseDown);
			this.zalvevikDayView1.BeforeAppointmentAdd += new Zalvevik.WinControl.DayView.zalvevikDayView.EventBeforeAppointmentAddHandler(this.zalvevikDayView1_BeforeAppointmentAdd);
			this.zalvevikDayView1.AfterAppointmentChange += new Zalvevik.WinControl.DayView.zalvevikDayView.EventAfterAppointmentChangeHandler(this.zalvevikDayView1_AfterAppointmentChange);
			this.zalvevikDayView1.AppointmentRightClick += new Zalvevik.WinControl.DayView.zalvevikDayView.EventAppointmentRightClickHandler(this.zalvevikDayView1_AppointmentRightClick);
			this.zalvevikDayView1.AppointmentTextChange += new Zalvevik.WinControl.DayView.zalvevikDayView.EventAppointmentTextChangeHandler(this.zalvevikDayView1_AppointmentTextChange);
			this.zalvevikDayView1.AppointmentDoubleClick += new Zalvevik.WinControl.DayView.zalvevikDayView.EventAppointmentDoubleClickHandler(this.zalvevikDayView1_AppointmentDoubleClick);
			this.zalvevikDayView1.AfterAppointmentSelect += new Zalvevik.WinControl.DayView.zalvevikDayView.EventAfterAppointmentSelectHandler(this.zalvevikDayView1_AfterAppointmentSelect);
			this.zalvevikDayView1.FirstDraw += new Zalvevik.WinControl.DayView.zalvevikDayView.EventFirstDrawHandler(this.zalvevikDayView1_FirstDraw);
			// 
			// FormMain
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.BackColor = System.Drawing.Color.GhostWhite;
			this.ClientSize = new System.Drawing.Size(782, 556);
			this.Controls.Add(this.zalvevikDayView1);
			this.Controls.Add(this.label1);
			this.Controls.Add(this.ButtonInfo);
			this.Name = "FormMain";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Form1";
			this.Load += new System.EventHandler(this.FormMain_Load);
			this.ResumeLayout(false);

		}
		#endregion
		/// <summary>
		///		The main entry point for the application.
		///</summary>
		[STAThread]
		static void Main() 
		{
			// Runs the message loop until the form is closed.
			System.Windows.Forms.Application.Run(new FormMain());
		}

		#region FormDayViewDataSource Locals
		private string m_cmdString;				//Local variable for SQL string
		public OleDbConnection m_odbConn;		//Local varaible for database connection
		public int intAppointment2Edit;			//Appointment to edit, visible to the detail form
		/// <summary>
		/// Every query reuses this one command, and each method resets Connection and CommandText
		/// before executing it.
		/// </summary>
		private OleDbCommand m_odbCommand;		//Local variable for Database Command
		private OleDbDataAdapter m_odbDataAdapter;//Local variable for Database Data Adapter
		/// <summary>
		/// Shared by every read; each loader closes it before returning so the next command on the
		/// connection can execute.
		/// </summary>
		private OleDbDataReader m_odbDataReader;//Local variable for Database Data Reader
		private long m_intSelectedAppointment;	//Local variable for the current selected appointment
		/// <summary>
		/// Index into zalvevikDayView1.Appointments, not a record ID; it is set by a right-click or
		/// by EditAppointment and read by the context-menu handlers.
		/// </summary>
		private int m_intAppointment2Edit;		//Local variable for Appointment to edit

		#endregion
		#region FormMain Events

		private void ButtonInfo_Click(object sender, System.EventArgs e)
		{
			// The help page is expected beside the executable; if it is missing, a message box is
			// shown instead.
			string strInfoFilePath=System.Windows.Forms.Application.StartupPath+"\\zalvevikDayViewDataBinding.htm";
			if(File.Exists(strInfoFilePath))
				Process.Start(strInfoFilePath);
			else
				MessageBox.Show("Unable to find zalvevikDayViewDataBinding.htm", "zalvevik CalendarTools for .NET Info", 
					MessageBoxButtons.OK);
		}

		private void FormMain_Load(object sender, System.EventArgs e)
		{
			m_odbCommand = new OleDbCommand();
			m_odbDataAdapter = new OleDbDataAdapter();
			string DataFilePath, connStr;
			try
			{
				DataFilePath = System.Windows.Forms.Application.StartupPath+ "\\DayViewDemo.mdb";
				if(!File.Exists(DataFilePath))
				{
					OpenFileDialogData.InitialDirectory = System.Windows.Forms.Application.StartupPath;
					OpenFileDialogData.FileName = "DayViewDemo.mdb";
					// If the dialog is cancelled, the missing default path is still used, and the
					// error from opening it is reported by the catch below.
					if(OpenFileDialogData.ShowDialog() == System.Windows.Forms.DialogResult.OK)
						DataFilePath = OpenFileDialogData.FileName;
				}

				m_odbConn = new OleDbConnection();
				// The Jet 4.0 provider opens Access .mdb files.
				connStr = @"Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + DataFilePath;
				m_odbConn.ConnectionString = connStr;
				m_odbConn.Open();
				// The dates are shifted only after the connection is open, and before any
				// appointment is read into the control.
				MakeAppointmentsCurrent();
			}
			catch(System.Exception err)
			{
				// Any failure, including a missing database, is shown with its full exception
				// text, and the form stays open.
				System.Windows.Forms.MessageBox.Show("Error: " + err.ToString(), "Error");
			}
		}
		/// Checks the System Date Entry for the database Date Entry.  Creates a differnce
		/// from the two dates that is used to add or subtract the days from each entry 
		/// StartDateTime and EndDateTime
		private void MakeAppointmentsCurrent()
		{
			// If the System table returns no row, this default keeps the day difference at zero
			// and nothing is shifted.
			DateTime dtDataBaseDate = DateTime.Now ;
			// Load the Data Base Date from the System Table
			m_cmdString = "SELECT System.DataBaseDate FROM System";
			m_odbCommand.Connection = m_odbConn;
			m_odbCommand.CommandText = m_cmdString;
			m_odbDataReader = m_odbCommand.ExecuteReader();
			//This table only has one entry so it can be filled in a while loop
			while (m_odbDataReader.Read()) 
				dtDataBaseDate = m_odbDataReader.GetDateTime(m_odbDataReader.GetOrdinal("DataBaseDate"));
			m_odbDataReader.Close();
			// Calculate the difference between the two dates
			int intDayDelta = this.DateToInt(System.DateTime.Now) - this.DateToInt(dtDataBaseDate);
			// if the days are different then add or sub the difference - this allows the
			// date to always remain in the current period
			if(intDayDelta!= 0)
			{
				// Example: the stored DataBaseDate is three days before today, so intDayDelta is 3
				// and Access DateAdd('d', 3, …) moves every start and end three days later.
				// DataBaseDate is then set to NOW(), so the next run shifts only by the days since
				// this one.
				m_cmdString = "UPDATE Appointments SET Appointments.StartDateTime = DateAdd('d', " + intDayDelta.ToString()  + "," +
					"[Appointments]![StartDateTime]), Appointments.EndDateTime = DateAdd('d'," + intDayDelta.ToString() + 
					" ,[Appointments]![EndDateTime])";
				m_odbCommand.CommandText = m_cmdString;
				m_odbCommand.Connection = m_odbConn;
				m_odbCommand.ExecuteNonQuery();
				m_cmdString = "UPDATE System SET System.DataBaseDate = NOW()";
				m_odbCommand.CommandText = m_cmdString;
				m_odbCommand.Connection = m_odbConn;
				m_odbCommand.ExecuteNonQuery();
			}
		}
	
		private void LoadContacts()
		{
			// Sorts by last name, then first name; the control's Contacts list is fully replaced.
			m_cmdString = "SELECT Contacts.ContactID, Contacts.LastName, Contacts.FirstName FROM Contacts " +
				"ORDER BY Contacts.LastName, Contacts.FirstName";
			m_odbCommand.Connection = m_odbConn;
			m_odbCommand.CommandText = m_cmdString;
			m_odbDataReader = m_odbCommand.ExecuteReader();
			zalvevikDayView1.Contacts.Clear();
			// A new item is created after each Add, so every entry in the list is a distinct
			// object.
			zalvevikContactItem zalvevikContact = new zalvevikContactItem();
			int intRecordID;
			while (m_odbDataReader.Read()) 
			{
				intRecordID = m_odbDataReader.GetInt32(m_odbDataReader.GetOrdinal("ContactID"));
				// EntryID is the key as a string; an appointment's ContactID string is matched
				// against it.
				zalvevikContact.EntryID = intRecordID.ToString();
				zalvevikContact.LastName = m_odbDataReader.GetString(m_odbDataReader.GetOrdinal("LastName"));
				zalvevikContact.FirstName = m_odbDataReader.GetString(m_odbDataReader.GetOrdinal("FirstName"));
				zalvevikContact.RecordID = m_odbDataReader.GetInt32(m_odbDataReader.GetOrdinal("ContactID"));
				zalvevikDayView1.Contacts.Add(zalvevikContact);
				zalvevikContact = new zalvevikContactItem();
			}
			m_odbDataReader.Close();
		}

		private void LoadLocations()
		{
			// All columns are selected, but only LocationID and LocationTitle are read.
			m_cmdString = "SELECT Locations.* FROM Locations ORDER BY Locations.LocationTitle";
			m_odbCommand.Connection = m_odbConn;
			m_odbCommand.CommandText = m_cmdString;
			m_odbDataReader = m_odbCommand.ExecuteReader();
			zalvevikDayView1.Locations.Clear();
			zalvevikLocationItem zalvevikLocation= new zalvevikLocationItem();
			int intRecordID;
			while (m_odbDataReader.Read()) 
			{
				intRecordID = m_odbDataReader.GetInt32(m_odbDataReader.GetOrdinal("LocationID"));
				zalvevikLocation.EntryID = intRecordID.ToString();
				zalvevikLocation.Title = m_odbDataReader.GetString(m_odbDataReader.GetOrdinal("LocationTitle"));
				zalvevikLocation.RecordID = m_odbDataReader.GetInt32(m_odbDataReader.GetOrdinal("LocationID"));
				zalvevikDayView1.Locations.Add(zalvevikLocation);
				zalvevikLocation = new zalvevikLocationItem();
			}
			m_odbDataReader.Close();
		}

		private void LoadAppointments(System.DateTime dtDate2LoadStart, System.DateTime dtDate2LoadEnd)
		{
			try
			{
				// OleDb binds parameters by position, not by name, so they must be added in the
				// same order as the placeholders in the WHERE clause.
				m_odbCommand.Parameters.Add("@apptDate2Start", dtDate2LoadStart);
				m_odbCommand.Parameters.Add("@apptDate2End", dtDate2LoadEnd);
				// Both ends of the range are inclusive, and only the start is tested, so an
				// appointment that starts inside the range but ends after it is still loaded.
				m_cmdString = "SELECT Appointments.AppointmentID, Appointments.StartDateTime, " +
					"Appointments.EndDateTime, Appointments.LocationID, Appointments.ContactID, " +
					"Appointments.AppointmentText, Appointments.AllDayEvent " +
					"FROM Appointments WHERE (Appointments.StartDateTime >= @apptDate2Start AND Appointments.StartDateTime <= @apptDate2End)";
				m_odbCommand.Connection = m_odbConn;
				m_odbCommand.CommandText = m_cmdString;
				m_odbDataReader = m_odbCommand.ExecuteReader();
				zalvevikDayView1.Appointments.Clear();
				while (m_odbDataReader.Read()) 
				{
					int intReturn;
					zalvevikAppointmentItem zalvevikAppt = new zalvevikAppointmentItem();
					zalvevikAppt.Start = m_odbDataReader.GetDateTime(m_odbDataReader.GetOrdinal("StartDateTime"));
					zalvevikAppt.End = m_odbDataReader.GetDateTime(m_odbDataReader.GetOrdinal("EndDateTime"));
					zalvevikAppt.AllDayEvent = m_odbDataReader.GetBoolean(m_odbDataReader.GetOrdinal("AllDayEvent"));
					intReturn = m_odbDataReader.GetInt32(m_odbDataReader.GetOrdinal("ContactID"));
					zalvevikAppt.ContactID =intReturn.ToString();
					// AppointmentText is the only column checked for DBNull; a null there becomes
					// an empty string.
					if(m_odbDataReader.IsDBNull(m_odbDataReader.GetOrdinal("AppointmentText")))
						zalvevikAppt.Text = "";
					else
						zalvevikAppt.Text = m_odbDataReader.GetString(m_odbDataReader.GetOrdinal("AppointmentText"));
					intReturn = m_odbDataReader.GetInt32(m_odbDataReader.GetOrdinal("LocationID"));
					zalvevikAppt.LocationID = intReturn.ToString();
					zalvevikAppt.RecordID = m_odbDataReader.GetInt32(m_odbDataReader.GetOrdinal("AppointmentID"));
					intReturn = m_odbDataReader.GetInt32(m_odbDataReader.GetOrdinal("AppointmentID"));
					// This string key is what the UPDATE and DELETE statements use in their WHERE
					// clauses.
					zalvevikAppt.EntryID = intReturn.ToString();
					zalvevikDayView1.Appointments.Add(zalvevikAppt);
				}
				m_odbDataReader.Close();
			}
			catch(System.Exception err)
			{
				// A row that fails to read leaves the reader open, which would block the shared
				// command, so it is closed here.
				if(m_odbDataReader != null)
					m_odbDataReader.Close();
				System.Windows.Forms.MessageBox.Show("Error: " + err.ToString(), "Error");
			}
		}
		/// <summary>
		/// Converts a date to a day count by treating March as month 1, so the leap day falls at
		/// the end of the counting year. Worked example: 1900-03-01 gives intM 1 and intY 1900, so
		/// 693975 + 30 + 1 − 693945 = 61, then 61 − 15 + 15 = 61, and 61 − 2 = 59, which is 31 + 28
		/// days after 1900-01-01 (that date gives 0). Only the difference of two results is used.
		/// </summary>
		private int DateToInt(System.DateTime dtDate)
		{
			int intReturn;
			int intD = dtDate.Day,intM = dtDate.Month, intY = dtDate.Year;
			intM -= 2;
			// January and February become months 11 and 12 of the previous year; for example,
			// January 2005 is counted as month 11 of 2004.
			if(intM < 1)
			{
				intM = intM + 12;
				intY--;
			}
			// 1461 is 4 × 365 + 1, the number of days in four years, and the 367/12 term adds up
			// the month lengths counted from March.
			intReturn = intY * 1461 / 4 + intM * 367 / 12 + intD - 693945;
			// Takes out the century years that are not leap years, which the 1461 term counts as
			// leap years.
			intReturn = intReturn - (intY / 100+1) * 3 / 4 + 15;
			return intReturn - 2;
		}
		#endregion

		#region zalvevikDayView Control Events
		/// <summary>
		/// e.Index is a position in the control's Appointments collection, not a database ID.
		/// </summary>
		private void zalvevikDayView1_AfterAppointmentChange(object sender, AfterAppointmentChangeEventArgs e)
		{
			zalvevikAppointmentItem zalvevikAppt = this.zalvevikDayView1.Appointments[e.Index];

			SaveAppointment2Table(zalvevikAppt);
		}
		/// <summary>
		/// Deletes the row by the item's EntryID; the caller removes the item from the control
		/// afterwards, because this method needs the index to still point at it.
		/// </summary>
		private void DeleteAppointment(int intApptIndex)
		{
			zalvevikAppointmentItem zalvevikAppt = this.zalvevikDayView1.Appointments[intApptIndex];
			m_cmdString = "DELETE FROM Appointments WHERE Appointments.AppointmentID = " + zalvevikAppt.EntryID;
			m_odbCommand.CommandText = m_cmdString;
			m_odbCommand.Connection = m_odbConn;
			m_odbCommand.ExecuteNonQuery();
		}

		private void zalvevikDayView1_AppointmentDoubleClick(object sender, AppointmentDoubleClickEventArgs e)
		{
			this.EditAppointment(e.Index);
		}

		private void zalvevikDayView1_AfterAppointmentSelect(object sender, AfterAppointmentSelectEventArgs e)
		{
			m_intSelectedAppointment = e.Index;
		}

		private void zalvevikDayView1_AppointmentRightClick(object sender, AppointmentRightClickEventArgs e)
		{
			// The menu items receive no appointment in their event arguments, so the right-clicked
			// index is stored here for them.
			m_intAppointment2Edit = e.Index;
		}

		private void zalvevikDayView1_AppointmentTextChange(object sender, AppointmentTextChangeEventArgs e)
		{
			SaveAppointment2Table(zalvevikDayView1.Appointments[e.Index]);
		}

		/// <summary>
		/// An empty ContactID or LocationID is written as 0.
		/// </summary>
		public void SaveAppointment2Table(zalvevikAppointmentItem dvAppt2Save)
		{
			string strContactID,strLocationID;
			if(dvAppt2Save.ContactID == "")
				strContactID = "0";
			else
				strContactID = dvAppt2Save.ContactID;
			if(dvAppt2Save.LocationID == "")
				strLocationID = "0";
			else
				strLocationID = dvAppt2Save.LocationID;
			m_cmdString = "UPDATE Appointments SET Appointments.StartDateTime = " + 
				Date2Parameter(dvAppt2Save.Start) +  ", Appointments.EndDateTime = " + 
				Date2Parameter(dvAppt2Save.End) + ", Appointments.AppointmentText = @apptText" +
				", Appointments.AllDayEvent = " + dvAppt2Save.AllDayEvent.ToString() +
				", Appointments.LocationID = " + strLocationID + ", Appointments.ContactID = " + 
				strContactID + " WHERE Appointments.AppointmentID = " + dvAppt2Save.EntryID;
			// Clearing first drops any parameters left on the shared command, which would
			// otherwise be bound in place of @apptText. Clearing again afterwards leaves the
			// command empty for the next caller.
			m_odbCommand.Parameters.Clear();
			m_odbCommand.Parameters.AddWithValue("@apptText", dvAppt2Save.Text ?? "");
			m_odbCommand.CommandText = m_cmdString;
			m_odbCommand.Connection = m_odbConn;
			m_odbCommand.ExecuteNonQuery();
			m_odbCommand.Parameters.Clear();
		}
		private string Date2Parameter(System.DateTime dt2Convert)
		{
			// Creates a SQL string representation of a date in the form #YYYY-M-D hh:mm:ss#
			// for use with Access.
			string strReturn = "#" + dt2Convert.Year.ToString() + "-";
			strReturn +=  dt2Convert.Month.ToString() + "-";
			strReturn +=  dt2Convert.Day.ToString() + " ";
			strReturn += dt2Convert.TimeOfDay.ToString() + "#";
			return strReturn;
		}
		private void EditAppointment(int intAppt2EditIndex)
		{
			FormAppointmentDetail frmApptDetail = new FormAppointmentDetail(this);
			zalvevikAppointmentItem zalvevikAppt = this.zalvevikDayView1.Appointments[intAppt2EditIndex];
			frmApptDetail.DateTimePickerStartDate.Value = zalvevikAppt.Start;
			frmApptDetail.DateTimePickerStartTime.Value = zalvevikAppt.Start;
			frmApptDetail.DateTimePickerEndDate.Value = zalvevikAppt.End;
			frmApptDetail.DateTimePickerEndTime.Value= zalvevikAppt.End;
			frmApptDetail.CheckBoxAllDay.Checked = zalvevikAppt.AllDayEvent;
			frmApptDetail.TextBoxSubject.Text = zalvevikAppt.Text;
			if(zalvevikAppt.ContactID == "")				//If the contact is not set then pass zero
				frmApptDetail.intContactIDStart = 0;			//to signify no contact has been set
			else
				frmApptDetail.intContactIDStart = Convert.ToInt32(zalvevikAppt.ContactID);
			if(zalvevikAppt.LocationID == "")			//If the location is not set then pass zero
				frmApptDetail.intLocationIDStart = 0;			//to signify no location has been set
			else
				frmApptDetail.intLocationIDStart = Convert.ToInt32(zalvevikAppt.LocationID);
			m_intAppointment2Edit = intAppt2EditIndex;
			// -1 leaves no appointment selected while the dialog is open.
			this.zalvevikDayView1.SelectedAppointment = -1;
			// The index is copied to the public field so that FormAppointmentDetail, which
			// receives this form, can read it.
			intAppointment2Edit = m_intAppointment2Edit;
			// Modal, so the dialog is disposed only after it closes.
			frmApptDetail.ShowDialog(this);
			frmApptDetail.Dispose();
		}

		private void zalvevikDayView1_BeforeAppointmentAdd(object sender, BeforeAppointmentAddEventArgs e)
		{
			System.DateTime dtStart,dtEnd;
			int intNewID;
			zalvevikAppointmentItem zalvevikAppt = e.Appointment;
			dtStart = zalvevikAppt.Start;
			dtEnd = zalvevikAppt.End;
			// Inserts a row holding only the dates; SaveAppointment2Table fills in the other
			// columns later, by this row's ID.
			m_cmdString = "INSERT INTO Appointments (StartDateTime, EndDateTime) VALUES (" +
				Date2Parameter(dtStart) + ", " +
				Date2Parameter(dtEnd) +	")";
			m_odbCommand.CommandText = m_cmdString;
			m_odbCommand.Connection = m_odbConn;
			m_odbCommand.ExecuteNonQuery();
			m_cmdString = "SELECT @@IDENTITY";
			m_odbCommand.CommandText = m_cmdString;
			// @@IDENTITY returns the last key created on this same connection, which is the new
			// AppointmentID.
			intNewID = Convert.ToInt32(this.m_odbCommand.ExecuteScalar());
			// The IDs are set on the item before the control adds it, so later updates and deletes
			// reach this row.
			zalvevikAppt.RecordID = intNewID;
			zalvevikAppt.EntryID = intNewID.ToString();
		}
		private void zalvevikDayView1_MouseDown(object sender, MouseEventArgs e)
		{
			if(e.Button==System.Windows.Forms.MouseButtons.Right)	// we can only select a context menu on the right mouse
			{
				// AppointmentAt returns a negative value over empty space. The menu is swapped on
				// MouseDown so the matching one is in place when the right-click opens it.
				if(zalvevikDayView1.AppointmentAt(e.X,e.Y)<0)			// we need to know if they non or an appointment is selected
					zalvevikDayView1.ContextMenu = this.ContextMenuBlank;
				else
					zalvevikDayView1.ContextMenu = this.ContextMenuAppointment;
			}
		}
		/// <summary>
		/// Call the routine that brings a new appointment detail dialog box with the selected
		/// Appointment Data and ready for editing
		/// </summary>

		private void MenuItemEditAppointment_Click(object sender, System.EventArgs e)
		{
			this.EditAppointment(m_intAppointment2Edit);
		}
		
		private void MenuItemDeleteAppointment_Click(object sender, System.EventArgs e)
		{
			if(MessageBox.Show("Do you wish to delete the appointment?", "Confirm Delete Appointment", 
				MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
			{
				// The database row goes first, because DeleteAppointment reads the item at this
				// index; removing it from the control first would leave another item at that
				// index.
				this.DeleteAppointment(m_intAppointment2Edit);
				this.zalvevikDayView1.Appointments.RemoveAt(m_intAppointment2Edit);
			}
		}
		/// <summary>
		///Event handler to load the 7 day view, after the form is fully loaded.  Sets the
		///day range to seven days, starting today.  Sets the number of displayed day columns
		///to five.  Display of the contacts and locations to true and calls the routines
		///that load the data into the zalvevikDayView
		/// </summary>
		private void zalvevikDayView1_FirstDraw(object sender, FirstDrawEventArgs e)
		{
			// Today replaces the date set in the designer. Days is still the designer's 7 when
			// DateEnd is computed, so the range runs seven days from now.
			zalvevikDayView1.Date = DateTime.Now;
			zalvevikDayView1.DateEnd = DateTime.Now.AddDays(zalvevikDayView1.Days);
			zalvevikDayView1.Days = 7;
			zalvevikDayView1.DisplayColumns = 5;
			zalvevikDayView1.DisplayContact = true;
			zalvevikDayView1.DisplayLocation = true;
			// Contacts and locations are loaded before appointments, whose ContactID and
			// LocationID strings refer to their EntryIDs.
			LoadContacts();
			LoadLocations();
			LoadAppointments(zalvevikDayView1.Date, zalvevikDayView1.DateEnd);
		}
		#endregion
	}
}
