using System;
using System.IO;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Runtime.InteropServices;

namespace Zalvevik.PIM
{
	/// <summary>
	/// Summary description for galriDex.
	/// </summary>
	[ToolboxBitmap(typeof(Zalvevik.PIM.galriDex), "galriDex.bmp")]
	public class galriDex : System.ComponentModel.Component
	{
		/// <summary>
		/// Delegate for event alarm method
		/// </summary>
		public delegate void EventAlarmHandler(object sender, AlarmEventArgs e);

		/// <summary>
		/// Collection to store the alarm appointments in.
		/// </summary>
		AlarmItemCollection m_arrAlarmItems;

		/// <summary>
		/// The frequency at which the timer is executed.
		/// </summary>
		private int	m_nAlarmInterval			= 5000;

		/// <summary>
		/// Determines if the Reminder Dialog box will be displayed
		/// </summary>
		private bool m_bReminderDialog			= false;

		/// <summary>
		/// Determines if the appointments will be cleared after the alarm has been triggered.
		/// </summary>
		private bool m_bAlarmAutoClear			= true;

		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		/// <summary>
		/// Used to fire the alarm.
		/// </summary>
		private EventAlarmHandler	m_eventAlarm			= null;

		/// <summary>
		/// Used to determine if an alarm has been triggered.
		/// </summary>
		private Timer				m_objTimer				= null;

		/// <summary>
		/// Arguments for the ALarm event. 
		/// </summary>
		AlarmEventArgs	m_eventAlarmArgs				= null;

		/// <summary>
		/// The <see cref="zalvevikReminderDialog"/> for displaying the alarms.
		/// </summary>
		public zalvevikReminderDialog m_objRemind = null;

		public galriDex()
		{
			m_arrAlarmItems	= new AlarmItemCollection(this);
			// One argument object is reused for every alarm. FireAlarm overwrites Index and
			// Appointment, so handlers should copy what they need rather than keep the object.
			m_eventAlarmArgs	= new AlarmEventArgs();

			//
			// Create the timer with a tick event set to OnTimer
			//
			m_objTimer		= new Timer();
			m_objTimer.Tick += new System.EventHandler(OnTimer);
			m_objTimer.Interval = m_nAlarmInterval;
			// The timer starts at once with the default 5000 ms interval. A later AlarmInterval
			// change is applied to the running timer.
			m_objTimer.Enabled = true;
             
			//
			// Create the Reminder Dialog
			//
			m_objRemind		= new zalvevikReminderDialog();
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
                              
				//
				// Clear the collection
				//
				m_arrAlarmItems.Clear();

				//
				// Clean up the timer resources
				//
				if(m_objTimer != null)
				{
					// Nulling the field lets AlarmInterval skip the timer after disposal.
					m_objTimer.Dispose();
					m_objTimer		= null;
				}

				if(m_objRemind != null)
				{
					m_objRemind.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Component Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		#endregion

		private void InitializeComponent()
		{
		}


		/// <summary>
		/// Timer tick handler. It first fires every armed item whose due time has come, then, if
		/// AlarmAutoClear is on, removes expired unarmed items.
		/// </summary>
		public void OnTimer(object source, EventArgs e)
		{
			// A tick that comes while the reminder dialog is open waits for the next one, so it
			// neither shows the dialog again nor clears the alarm the dialog is showing.
			if(m_objRemind != null && m_objRemind.Visible)
				return;
			
			//
			// Check to determine if an alarm should be triggered.  Iterate
			// though the alarm collection to check for alarms.
			//

			for(int i=0; i<this.m_arrAlarmItems.Count; i++)
			{
				//
				// If the Reminder property is set to true, continue 
				//
				zalvevikAppointmentItem appoint	= this.m_arrAlarmItems[i];
                 
				// Only armed items are checked. Each one fires once, because ReminderSet is
				// cleared before the event and the dialog run, so a later tick does not pick it up
				// again.
				if(appoint.ReminderSet)
				{
					//
					// Find the alarm times using the start time and the ReminderMinutesBeforeStart
					// property.
					//
					int nMinutes		= appoint.ReminderMinutesBeforeStart;
					// Negated so AddMinutes moves back from Start: Start 10:00 with 15 gives a due
					// time of 9:45. A negative value, left after snoozing, puts the due time after
					// Start, so -10 gives 10:10.
					nMinutes			= -nMinutes;

					DateTime dtStart	= appoint.Start.AddMinutes(nMinutes);

					//
					// Compare the times to determine if the alarm has been triggered.
					//
					if(dtStart <= DateTime.Now)
					{
						//
						// Set the alarm to false, stops the alarm from firing again
						//
						appoint.ReminderSet	= false;
						//
						// Trigger the Alarm event, pass the index and appointment
						//
						FireAlarm(i, appoint);
						//
						// Check to see if the alarm should play a sound.
						//
						if(appoint.ReminderPlaySound && appoint.ReminderSoundFile.Length > 0 && System.IO.File.Exists(appoint.ReminderSoundFile))
						{
							// SND_ASYNC returns at once, so the tick is not held for the length of
							// the sound. SND_FILENAME makes the string a file path, and the module
							// handle is not used for files.
							PlaySound(appoint.ReminderSoundFile, new IntPtr(), enumSoundFlags.SND_ASYNC | enumSoundFlags.SND_FILENAME);
						}
						//
						// Check to see if the reminder dialog should be displayed
						//
						if(this.m_bReminderDialog)
						{
							//
							// Create the reminder dialog
							//

							if(m_objRemind == null)
							{
								// Only reached if the field was set to null, since the constructor
								// creates the dialog.
								m_objRemind = new zalvevikReminderDialog(appoint);
							}
							else
							{
								// The Appointment setter refreshes the labels and adds a row to
								// the dialog's list.
								m_objRemind.Appointment = appoint;
							}
                      
							//
							// Clear the dialog state and display to 
							// the user.
							//
							m_objRemind.ClearState();
							// ShowDialog returns only after the user closes the dialog, so the
							// rest of this loop waits on the user.
							m_objRemind.ShowDialog();

							//
							// Check out what the user selected from the dialog
							//
							if(m_objRemind.ReminderState == zalvevikReminderDialog.enumReminderState.Snooze)
							{
								//
								// Get the time the alarm should be rechecked.
								//
								nMinutes = m_objRemind.Appointment.ReminderMinutesBeforeStart;
								nMinutes			= -nMinutes;

								// The dialog's snooze lowered ReminderMinutesBeforeStart, which
								// moves the due time later: 15 snoozed by 10 leaves 5, so a 10:00
								// start gives 9:55.
								dtStart	= appoint.Start.AddMinutes(nMinutes);

								//
								// Determine if the time is valid.  May of been set to time
								// that is already expired.
								//
								if(dtStart > DateTime.Now)
								{
									//
									// Able to set the reminder again.
									//
									this.m_arrAlarmItems[i].ReminderMinutesBeforeStart	= m_objRemind.Appointment.ReminderMinutesBeforeStart;
									// Re-arming also keeps the item out of the auto-clear pass
									// below, which only removes items whose ReminderSet is false.
									this.m_arrAlarmItems[i].ReminderSet		= true;
								}
							}
						}
					}
				}
			}

			// Runs on every tick, after the firing pass. It removes every item whose due time has
			// passed and that is not armed, including items that were never armed.
			if(this.m_bAlarmAutoClear)
			{
				//
				// Check each alarm to see if it should be cleared.
				//
				for(int i = this.m_arrAlarmItems.Count - 1; i >= 0; i--)
				{
					// Walking backwards keeps RemoveAt from shifting items not yet visited.
					zalvevikAppointmentItem appoint	= this.m_arrAlarmItems[i];
                
					int nMinutes		= appoint.ReminderMinutesBeforeStart;
					nMinutes			= -nMinutes;

					DateTime dtStart	= appoint.Start.AddMinutes(nMinutes);

					//
					// Check the alarm time, start time < now and reminder is set to false
					//
					if(dtStart <= DateTime.Now && !appoint.ReminderSet)
					{
						//
						// Remove from the list
						//
						this.Alarms.RemoveAt(i);
					}
				}
			}
		}


		/// <summary>
		/// Method used to paint PIM images.
		/// </summary>
		/// <param name="graphics">The graphics to paint the items</param>
		/// <param name="rcImage">The bounding rectangle of the image.</param>
		/// <param name="nImage">The index of the image.</param>
		/// <returns>TRUE if the image index provided a custom image, FALSE otherwise.</returns>
		public bool PaintPIMImage(Graphics graphics, Rectangle rcImage, int nImage)
		{
			// Only indexes -2 to -25 have images. Any other value draws nothing and returns false.
			bool bRes							= false;

			Stream imageStream					= null;

			if(nImage == -2)
			{
				// Resource names are the default namespace plus the file name. Renaming a bitmap
				// or the namespace makes the lookup return null, and that index then draws
				// nothing.
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Reminder.bmp");
			}
			if(nImage == -3)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Reminder2.bmp");
			}
			if(nImage == -4)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Person1.bmp");
			}
			if(nImage == -5)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Person2.bmp");
			}
			if(nImage == -6)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Person3.bmp");
			}
			if(nImage == -7)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Clock.bmp");
			}
			if(nImage == -8)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Clock2.bmp");
			}
			if(nImage == -9)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Clock3.bmp");
			}
			if(nImage == -10)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Phone.bmp");
			}
			if(nImage == -11)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Phone2.bmp");
			}
			if(nImage == -12)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Phone3.bmp");
			}
			if(nImage == -13)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_World.bmp");
			}	
			if(nImage == -14)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Journal.bmp");
			}
			if(nImage == -15)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Home.bmp");
			}
			if(nImage == -16)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Inquire.bmp");
			}
			if(nImage == -17)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Question.bmp");
			}
			if(nImage == -18)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Idea.bmp");
			}
			if(nImage == -19)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Letter.bmp");
			}
			if(nImage == -20)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Mail.bmp");
			}
			if(nImage == -21)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_NotAllowed.bmp");
			}
			if(nImage == -22)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_FolderClose.bmp");
			}
			if(nImage == -23)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_FolderOpen.bmp");
			}
			if(nImage == -24)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Attatch.bmp");
			}
			if(nImage == -25)
			{
				imageStream						= this.GetType().Assembly.GetManifestResourceStream("Zalvevik.PIM.Pim_Flag.bmp");
			}

			//
			// Determine if an external image exists
			//
			if(null != imageStream)
			{
				Bitmap imgPIM					= new Bitmap(imageStream);
				// Magenta pixels in the bitmaps become transparent.
				imgPIM.MakeTransparent(Color.Magenta);

				// Drawn at the top-left of rcImage at its own size. The rectangle's width and
				// height are not used.
				graphics.DrawImageUnscaled(imgPIM, rcImage.X, rcImage.Y);

				bRes							= true;

				imgPIM.Dispose();
				imageStream.Close();
			}

			return bRes;
		}

		
		#region properties

		/// <summary>
		/// Determines if appointments will be removed from the collection after their
		/// alarm is triggered.
		/// </summary>
		[
		Category("Alarm"),
		Description("Determines if appointments will be removed from the collection after their alarm is triggered."),
		DefaultValue(true)
		]
		public virtual bool AlarmAutoClear
		{
			get { return this.m_bAlarmAutoClear; }
			set { this.m_bAlarmAutoClear = value; }
		}

		/// <summary>
		/// Frequency at which the timer is executed.
		/// </summary>
		[
		Description("Determines the frequency of the timer used to determine if an alarm has been triggered."),
		Category("Alarm"),
		DefaultValue(5000)
		]
		public virtual int AlarmInterval
		{
			get { return this.m_nAlarmInterval; }
			set
			{
				// Values under 100 ms are ignored and the previous interval stays.
				if(value >= 100)
				{
					this.m_nAlarmInterval = value;

					if(this.m_objTimer != null)
					{
						m_objTimer.Interval = value;
					}
				}
			}
		}

		/// <summary>
		/// Gets the collection of appointments in the control.
		/// </summary>
		[
		Description("The collection of the various contacts in the control."),
		Category("Alarm"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		DefaultValue(null),
		Editor("System.ComponentModel.Design.CollectionEditor, System.Design, Version=1.0.3300.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", "System.Drawing.Design.UITypeEditor, System.Drawing, Version=1.0.3300.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")
		]
		public AlarmItemCollection Alarms
		{
			// Read-only. The designer serializes the collection's contents instead of replacing
			// it.
			get { return this.m_arrAlarmItems; }
		}

		
		/// <summary>
		/// Determines if the reminder dialog will be displayed when the alarm is triggered.
		/// </summary>
		[
		Category("Alarm"),
		Description("Determines if the reminder dialog will be displayed when the alarm is triggered."),
		DefaultValue(false)
		]
		public virtual bool ReminderDialog
		{
			get { return this.m_bReminderDialog; }
			set { this.m_bReminderDialog = value; }                                                               
		}

		#endregion

		#region events

		/// <summary>
		/// Processes an Alarm, simulated an alarm time occurance
		/// <seealso cref="zalvevikReminderDialog"/> for more details.
		/// </summary>
		/// <param name="nIndex">Index of the appointment.</param>
		/// <param name="objAppoint">The appointment.</param>
		[Bindable(false), EditorBrowsable(EditorBrowsableState.Never), Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Localizable(true)]
		public void FireAlarm(int nIndex, zalvevikAppointmentItem objAppoint)
		{
			this.m_eventAlarmArgs.Index = nIndex;
			this.m_eventAlarmArgs.Appointment = objAppoint;

			this.OnAlarm(this.m_eventAlarmArgs);
		}

		/// <summary>
		/// Determines if an alarm time has occured, checks the
		/// appointts in the collection for matches.
		/// <seealso cref="EventAlarmHandler"/> for more details.
		/// </summary>
		[
		Category("Action"),
		Description("Event fired when an alarm is triggered.")
		]
		public event EventAlarmHandler Alarm
		{
			add { m_eventAlarm += value; }
			remove { m_eventAlarm -= value; }
		}

		#endregion

		#region Event Handlers

		protected virtual void OnAlarm(AlarmEventArgs e)
		{
			// With no subscribers, only the sound and the dialog mark the alarm.
			if(m_eventAlarm != null) 
			{
				m_eventAlarm(this, e);
			}
		}

		#endregion


		#region Sound Functions

		[DllImport("winmm.dll", EntryPoint = "PlaySound", SetLastError = true)]
		private static extern bool PlaySound(string strSound, IntPtr nMod, enumSoundFlags nFlag);

		/// <summary>
		/// Values are the native winmm flags and are combined with |. SND_ALIAS_ID and SND_RESOURCE
		/// include bits of other members, so test them by their full value.
		/// </summary>
		[Flags]
		private enum  enumSoundFlags : int
		{
			SND_SYNC = 0x0000,  // play synchronously (default) 
			SND_ASYNC = 0x0001,  // play asynchronously 
			SND_NODEFAULT = 0x0002,  // silence (!default) if sound not found 
			SND_MEMORY = 0x0004,  // pszSound points to a memory file
			SND_LOOP = 0x0008,  // loop the sound until next sndPlaySound 
			SND_NOSTOP = 0x0010,  // don't stop any currently playing sound 
			SND_NOWAIT = 0x00002000, // don't wait if the driver is busy 
			SND_ALIAS = 0x00010000, // name is a registry alias 
			SND_ALIAS_ID = 0x00110000, // alias is a predefined id
			SND_FILENAME = 0x00020000, // name is file name 
			SND_RESOURCE = 0x00040004  // name is resource name or atom 
		} 
		#endregion
	}
}
