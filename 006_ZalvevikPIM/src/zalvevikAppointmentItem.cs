using System;
using System.ComponentModel;
using System.Drawing;
using System.Security;
using System.Xml;
using Zalvevik.Conversion;

namespace Zalvevik.PIM
{
	/// <summary>
	/// Represents an item on the zalvevikCalendarControl.
	/// </summary>

	[Description("Appointment Item Description")]
	[TypeConverter(typeof(AppointmentItemConverter))]
	[DefaultProperty("Title")]
	[DefaultEvent("PropertyChanged")]
	[ToolboxItem(false)]
	[DesignTimeVisible(false)]
	public class zalvevikAppointmentItem
	{
		#region Events

		/// <summary>
		/// When a property of the appointment has changed, this event will be raised
		/// giving access to the changed Property and the object that has been changed.
		/// </summary>
		public event PropChangeHandler PropertyChanged;

		/// <summary>
		/// Delegate for the property changed event.
		/// </summary>
		public delegate void PropChangeHandler(zalvevikAppointmentItem item, Property prop);

		#endregion Events

		#region Enumerations

		/// <summary>
		/// Names passed to PropertyChanged. Image1, Image2 and Image3 all report Image, and a
		/// change to Text reports both Subject and Text.
		/// </summary>
		public enum Property
		{
			AllDayEvent,
			BackColor,
			BackColorTo,
			Body,
			BorderType,
			Cargo,
			ContactID,
			Data,
			End,
			EntryID,
			FillType,
			Font,
			Font2,
			ForeColor,
			Image,
			IsRecurring,
			Location,
			LocationID,
			Locked,
			MaxTime,
			MinTime,
			ReadOnly,
			RecordID,
			ReminderMinutesBeforeStart,
			ReminderPlaySound,
			ReminderSet,
			ReminderSoundFile,
			Selected,
			Start,
			Subject,
			TaskBarColor,
			TaskID,
			Text
		}; 
		
		#endregion Enumerations

		#region Member Variables

		private DateTime m_dtStart;
		private DateTime m_dtEnd;
		private string m_strCargo;
		private string m_strEntryID;
		private string m_strLocation;
		private string m_strReminderSoundFile;
		private string m_strBody;
		private string m_strText;
		private string m_strContactID;
		private string m_strTaskID;
		private string m_strLocationID;
		private bool m_bIsRecurring;
		private bool m_bAllDayEvent;
		private bool m_bReminderSet;
		private bool m_bReminderPlaySound;
		private bool m_bReadOnly;
		private bool m_bLocked;
		private bool m_bSelected;
		private int m_nImage1;
		private int m_nImage2;
		private int m_nImage3;
		private int m_nMinTime;
		private int m_nMaxTime;
		private int m_nReminderMinBeforeStart;
		private int m_nData;
		private int m_nRecordID;
		private Color m_clrBackColor;
		private Color m_clrBackColorTo;
		private Color m_clrForeColor;
		private Color m_clrTaskBarColor;
		private Font m_fntFont;
		private Font m_fntFont2;
		private enumFillType m_enumFillType;
		private enumBorderType m_enumBorderType;

		#endregion Member Variables

		#region Constructors

		/// <summary>
		/// This constructor calls the default constructor and creates a valid EntryID
		/// but all other properties are undefined.
		/// </summary>
		public zalvevikAppointmentItem()
		{
			SetDefaults();
			CreateEntryID();
		}

		/// <summary>
		/// Creates the appointment object and sets its Start and End properties.
		/// </summary>
		/// <param name="dtStart">The starting date and time for the appointment.</param>
		/// <param name="dtEnd">The ending date and time for the appointment.</param>
		public zalvevikAppointmentItem(DateTime dtStart, DateTime dtEnd)
		{
			SetDefaults();
			CreateEntryID();

			// Reversed times are swapped instead of rejected, so Start is never after End here.
			if(dtEnd < dtStart)
			{
				m_dtStart = dtEnd;
				m_dtEnd = dtStart;
			}
			else
			{
				m_dtStart = dtStart;
				m_dtEnd = dtEnd;
			}
			// MinTime and MaxTime are still -1 after SetDefaults, so this call cannot move End
			// yet. It keeps the construction path the same as the property setters.
			SetMinMaxTimes();
		}

		/// <summary>
		/// Creates the appointment object and sets its Start, End and Text properties.
		/// </summary>
		/// <param name="dtStart">The starting date and time for the appointment.</param>
		/// <param name="dtEnd">The ending date and time for the appointment.</param>
		/// <param name="strText">The Subject or Text of the appointment.</param>
		public zalvevikAppointmentItem(DateTime dtStart, DateTime dtEnd, string strText)
		{
			SetDefaults();
			CreateEntryID();

			if(dtEnd < dtStart)
			{
				m_dtStart = dtEnd;
				m_dtEnd = dtStart;
			}
			else
			{
				m_dtStart = dtStart;
				m_dtEnd = dtEnd;
			}
			m_strText = strText;

			SetMinMaxTimes();
		}

		/// <summary>
		/// Creates the appointment object and sets its Start, End, EntryId and Text properties.
		/// </summary>
		/// <param name="dtStart">The starting date and time for the appointment.</param>
		/// <param name="dtEnd">The ending date and time for the appointment.</param>
		/// <param name="strText">The Subject or text for the appointment.</param>
		/// <param name="strEntryID">The Unique Entry ID for the appointment.</param>
		public zalvevikAppointmentItem(DateTime dtStart, DateTime dtEnd, string strText, string strEntryID)
		{
			// No CreateEntryID call is made here. The caller's ID is used as given, including null
			// or an empty string.
			SetDefaults();

			if(dtEnd < dtStart)
			{
				m_dtStart = dtEnd;
				m_dtEnd = dtStart;
			}
			else
			{
				m_dtStart = dtStart;
				m_dtEnd = dtEnd;
			}
			m_strText = strText;
			m_strEntryID = strEntryID;
			SetMinMaxTimes();
		}

		/// <summary>
		/// Constructor that creates a copy of the appointment item passed to the function.
		/// </summary>
		/// <param name="objAppoint">The zalvevikAppointmentItem object to use as a reference.</param>
		public zalvevikAppointmentItem(zalvevikAppointmentItem objAppoint)
		{
			// Fields are copied directly, so no PropertyChanged fires and no handlers are carried
			// over. Font objects are shared with the source item, not duplicated. Selected is not
			// copied and starts false.
			SetDefaults();
			m_dtStart = objAppoint.Start;
			m_dtEnd = objAppoint.End;
			m_strBody = objAppoint.Body;
			m_strText = objAppoint.Subject;
			m_strLocation = objAppoint.Location;
			m_strEntryID = objAppoint.EntryID;
			m_strReminderSoundFile = objAppoint.ReminderSoundFile;
			m_strContactID = objAppoint.ContactID;
			m_strLocationID = objAppoint.LocationID;
			m_strTaskID = objAppoint.TaskID;
			m_strCargo = objAppoint.Cargo;
			m_bIsRecurring = objAppoint.IsRecurring;
			m_bAllDayEvent = objAppoint.AllDayEvent;
			m_bReminderSet = objAppoint.ReminderSet;
			m_bReminderPlaySound = objAppoint.ReminderPlaySound;
			m_bReadOnly = objAppoint.ReadOnly;
			m_bLocked = objAppoint.Locked;
			m_nData = objAppoint.Data;
			m_nImage1 = objAppoint.Image1;
			m_nImage2 = objAppoint.Image2;
			m_nImage3 = objAppoint.Image3;
			m_nMaxTime = objAppoint.MaxTime;
			m_nMinTime = objAppoint.MinTime;
			m_nRecordID = objAppoint.RecordID;
			m_clrBackColor = objAppoint.BackColor;
			m_clrBackColorTo = objAppoint.BackColorTo;
			m_clrForeColor = objAppoint.ForeColor;
			m_clrTaskBarColor = objAppoint.TaskBarColor;
			m_enumFillType = objAppoint.FillType;
			m_enumBorderType = objAppoint.BorderType;
			m_fntFont = objAppoint.Font;
			m_fntFont2 = objAppoint.Font2;
			m_nReminderMinBeforeStart = objAppoint.ReminderMinutesBeforeStart;
			SetMinMaxTimes();
		}

		/// <summary>
		/// Constructor that creates an item based on VCalendar text data.
		/// </summary>
		/// <param name="strVCalendar">A VCalendar formatted string.</param>
		public zalvevikAppointmentItem(string strVCalendar)
		{
			// Fields are assigned directly, so no events fire. If the markers are missing, the
			// item keeps its defaults, including an empty EntryID, because no ID is generated on
			// this path.
			SetDefaults();

			// IndexOf here is a culture-sensitive, case-sensitive search. A null string throws.
			if(
				(strVCalendar.IndexOf("BEGIN:VCALENDAR") >= 0) &&
				(strVCalendar.IndexOf("END:VCALENDAR") > 0) &&
				(strVCalendar.IndexOf("BEGIN:VEVENT") >= 0) &&
				(strVCalendar.IndexOf("END:VEVENT") >= 0)
				)
			{
				m_dtStart = ReadVCalDate(strVCalendar, "DTSTART");
				m_dtEnd = ReadVCalDate(strVCalendar, "DTEND");
				// SUMMARY maps to the subject text and DESCRIPTION to Body. The VCalendar getter
				// writes them the same way, so a round trip keeps them in place.
				m_strText = ReadVCalProperty(strVCalendar, "SUMMARY");
				m_strLocation = ReadVCalProperty(strVCalendar, "LOCATION");
				m_strEntryID = ReadVCalProperty(strVCalendar, "UID");
				m_strBody = ReadVCalProperty(strVCalendar, "DESCRIPTION");
			}
		}

		/// <summary>
		/// Constructor that creates an item based on XML node data.
		/// </summary>
		/// <param name="xmlNodes">An XmlNodeList object from an XmlDocument object.</param>
		public zalvevikAppointmentItem(XmlNodeList xmlNodes)
		{
			// Each node is matched by its upper-cased name, so tag case does not matter. Unknown
			// tags are ignored. A repeated tag overwrites the earlier value.
			int nCount, i;
			string strNodeText, strData;
			XmlNode objXmlNode = null;

			SetDefaults();

			nCount = xmlNodes.Count;
			for(i = 0; i < nCount; i++)
			{
				objXmlNode = xmlNodes[i];
				strNodeText = objXmlNode.Name.ToUpperInvariant();
				strData = objXmlNode.InnerText;
				if(strNodeText == "ALLDAYEVENT")
				{
					// Convert throws on text that does not parse, which aborts the whole
					// construction.
					AllDayEvent = Convert.ToBoolean(strData);
				}
				if(strNodeText == "BACKCOLOR")
				{
					BackColor = zalvevikConvert.StringToColor(strData);
				}
				if(strNodeText == "BACKCOLORTO")
				{
					BackColorTo = zalvevikConvert.StringToColor(strData);
				}
				if(strNodeText == "BORDERTYPE")
				{
					BorderType = zalvevikConvert.StringToBorder(strData);
				}
				if(strNodeText == "BODY")
				{
					Body = strData;
				}
				if(strNodeText == "CARGO")
				{
					Cargo = strData;
				}
				if(strNodeText == "CONTACTID")
				{
					ContactID = strData;
				}
				if(strNodeText == "DATA")
				{
					Data = Convert.ToInt32(strData);
				}
				if(strNodeText == "END")
				{
					// Start and End are set through their properties, so each one clamps against
					// whatever the other holds at that moment. The final SetMinMaxTimes call
					// rechecks once every node has been read.
					End = zalvevikConvert.XMLToDate(objXmlNode.ChildNodes);
				}
				if(strNodeText == "ENTRYID")
				{
					EntryID = strData;
				}
				if(strNodeText == "FILLTYPE")
				{
					FillType = zalvevikConvert.StringToFillType(strData);
				}
				if(strNodeText == "FONT")
				{
					Font = zalvevikConvert.StringToFont(strData);
				}
				if(strNodeText == "FONT2")
				{
					Font2 = zalvevikConvert.StringToFont(strData);
				}
				if(strNodeText == "FORECOLOR")
				{
					ForeColor = zalvevikConvert.StringToColor(strData);
				}
				if(strNodeText == "IMAGE1")
				{
					Image1 = Convert.ToInt32(strData);
				}
				if(strNodeText == "IMAGE2")
				{
					Image2 = Convert.ToInt32(strData);
				}
				if(strNodeText == "IMAGE3")
				{
					Image3 = Convert.ToInt32(strData);
				}
				if(strNodeText == "ISRECURRING")
				{
					IsRecurring = Convert.ToBoolean(strData);
				}
				if(strNodeText == "LOCATION")
				{
					Location = strData;
				}
				if(strNodeText == "LOCATIONID")
				{
					LocationID = strData;
				}
				if(strNodeText == "LOCKED")
				{
					Locked = Convert.ToBoolean(strData);
				}
				if(strNodeText == "MAXTIME")
				{
					MaxTime = Convert.ToInt32(strData);
				}
				if(strNodeText == "MINTIME")
				{
					MinTime = Convert.ToInt32(strData);
				}
				if(strNodeText == "READONLY")
				{
					ReadOnly = Convert.ToBoolean(strData);
				}
				if(strNodeText == "RECORDID")
				{
					RecordID = Convert.ToInt32(strData);
				}
				if(strNodeText == "REMINDERMINUTESBEFORESTART")
				{
					ReminderMinutesBeforeStart = Convert.ToInt16(strData);
				}
				if(strNodeText == "REMINDERPLAYSOUND")
				{
					ReminderPlaySound = Convert.ToBoolean(strData);
				}
				if(strNodeText == "REMINDERSET")
				{
					ReminderSet = Convert.ToBoolean(strData);
				}
				if(strNodeText == "REMINDERSOUNDFILE")
				{
					ReminderSoundFile = strData;
				}
				if(strNodeText == "START")
				{
					Start = zalvevikConvert.XMLToDate(objXmlNode.ChildNodes);
				}
				if(strNodeText == "TASKBARCOLOR")
				{
					TaskBarColor = zalvevikConvert.StringToColor(strData);
				}
				if(strNodeText == "TASKID")
				{
					TaskID = strData;
				}
				if(strNodeText == "TEXT")
				{
					Text = strData;
				}
			}
			// Applies the limits to the final Start and End, whatever order the nodes arrived in.
			SetMinMaxTimes();
		}

		#endregion Constructors

		#region Methods

		/// <summary>
		/// Sets all of the members of the control to a default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false), Bindable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Localizable(true)]
		public void SetDefaults()
		{
			// -1 marks an unset image index and an unset time limit. The XML writer omits values
			// equal to these defaults, and Empty colours and null fonts are omitted the same way.
			m_nImage1 = -1;
			m_nImage2 = -1;
			m_nImage3 = -1;
			m_nMaxTime = -1;
			m_nMinTime = -1;
			m_nData = 0;
			m_nRecordID = 0;
			m_nReminderMinBeforeStart = 0;
			m_bIsRecurring = false;
			m_bAllDayEvent = false;
			m_bReminderSet = false;
			m_bReminderPlaySound = false;
			m_bReadOnly = false;
			m_bLocked = false;
			m_bSelected = false;
			m_clrBackColor = Color.Empty;
			m_clrBackColorTo = Color.Empty;
			m_clrForeColor = Color.Empty;
			m_clrTaskBarColor = Color.Empty;
			// These match the DefaultValue attributes on FillType and BorderType, so designer
			// serialization and the XML writer skip them.
			m_enumFillType = enumFillType.Gradient;
			m_enumBorderType = enumBorderType.ThreeD;
			m_strText = "";
			m_strLocation = "";
			m_strBody = "";
			m_strContactID = "";
			m_strEntryID = "";
			m_strCargo = "";
			m_strLocationID = "";
			m_strTaskID = "";
			m_strReminderSoundFile = "";
			m_fntFont = null;
			m_fntFont2 = null;
		}

		/// <summary>
		/// One generator for every entry ID, so items made in the same instant get different IDs.
		/// </summary>
		private static Random m_rndEntryID = new Random();

		/// <summary>
		/// Creates a unique id for an appointment item.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false), Bindable(false), Localizable(true)]
		public void CreateEntryID()
		{
			// The ID combines random letters, a random number below 32000, and the current second
			// and millisecond. It is not guaranteed unique, but items created in the same instant
			// draw different numbers from the one shared generator.
			DateTime dtNow = DateTime.Now;
			Random rnd = m_rndEntryID;
			string strID = string.Empty;
			strID = strID + Convert.ToChar(rnd.Next(65, 90));
			strID = strID + Convert.ToChar(rnd.Next(65, 90));
			strID = strID + Convert.ToChar(rnd.Next(65, 90));
			strID = strID + rnd.Next(32000);
			strID = strID + Convert.ToChar(rnd.Next(65, 90));
			strID = strID + dtNow.Second.ToString() + dtNow.Millisecond.ToString();
			m_strEntryID = strID;
		}

		/// <summary>
		/// This function verifies the min/max amounts.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false), Bindable(false), Localizable(true)]
		public void SetMinMaxTimes()
		{
			// The span is measured once, before either adjustment, so the maximum check below
			// compares the original length and not the one the minimum step may have produced.
			// Only End is ever moved, and Start stays fixed.
			TimeSpan ts = m_dtEnd - m_dtStart;

			// The minimum applies only when it is at least 1 and also below MaxTime. With MaxTime
			// left at its default of -1, no minimum is enforced. Example: MinTime 30, MaxTime 120,
			// Start 9:00, End 9:10 gives End 9:30.
			if(m_nMinTime >= 1)
			{
				if(m_nMinTime < m_nMaxTime)
				{
					if(ts.TotalMinutes < m_nMinTime)
					{
						m_dtEnd = m_dtStart.AddMinutes(m_nMinTime);
					}
				}
			}

			// The maximum applies only when it is at least 2 and above MinTime. Example: MinTime
			// -1, MaxTime 60, Start 9:00, End 11:00 gives End 10:00.
			if(m_nMaxTime >= 2)
			{
				if(m_nMinTime < m_nMaxTime)
				{
					if(ts.TotalMinutes > m_nMaxTime)
					{
						m_dtEnd = m_dtStart.AddMinutes(m_nMaxTime);
					}
				}
			}
		}

		private string ReadVCalProperty(string strText, string strItem)
		{
			int i, nStart, nLen;
			string strParse = "";
			string strTmp = "";
			bool bRunning = true;
			bool bColon = false;

			// A property line is either "NAME:value" or "NAME;params:value". The colon form is
			// tried first. Only the first occurrence in the whole text is used, so the name may
			// also match inside another line's text.
			i = strText.IndexOf(strItem + ":");
			if(i < 0)
			{
				i = strText.IndexOf(strItem + ";");
				bColon = true;
			}

			if(i >= 0)
			{
				// This takes everything after "NAME:" or "NAME;". Both separators are one
				// character long, so the same offset works for either. Example: with 20 characters
				// of text and the item "UID" found at index 5, nLen = 20 - 5 - 4 = 11, and the
				// copy starts at index 9.
				nLen = strText.Length - i - (strItem.Length + 1);
				nStart = strText.Length - nLen;
				strTmp = strText.Substring(nStart, nLen);
				// Copying stops at the first control character, so the value ends at the CR or LF
				// of its line. Folded continuation lines are not joined.
				for(i = 0; (i < strTmp.Length) && (bRunning != false); i++)
				{
					if(strTmp[i] < ' ')
					{
						bRunning = false;
					}
					else
					{
						strParse = strParse + strTmp[i];
					}
				}
				// In the parameter form, everything up to and including the first ':' is dropped.
				// Example: "TZID=X:090000" becomes "090000". If no colon follows, the parameters
				// are returned as the value.
				if(bColon)
				{
					i = strParse.IndexOf(":");
					if(i >= 0)
					{
						nLen = strParse.Length - i - 1;
						nStart = strParse.Length - nLen;
						strParse = strParse.Substring(nStart, nLen);
					}
				}
			}
			// Returns an empty string when the property is absent.
			return strParse;
		}

		private DateTime ReadVCalDate(string strText, string strItem)
		{
			// These defaults are used for any part that is missing. A value shorter than 8
			// characters yields the default date and time.
			int nYear = 2000;
			int nMonth = 1;
			int nDay = 1;
			int nHour = 0;
			int nMin = 0;
			int nSec = 0;
			string strItems;
			string strDate = ReadVCalProperty(strText, strItem);

			// Expects the basic form "YYYYMMDD", optionally followed by "THHMMSS". A month or day
			// of 0 is raised to 1. Other out-of-range or non-numeric parts make Convert or the
			// DateTime constructor throw.
			if(strDate.Length >= 8)
			{
				strItems = strDate.Substring(0, 4);
				nYear = Convert.ToInt16(strItems);

				strItems = strDate.Substring(4, 2);
				nMonth = Convert.ToInt16(strItems);
				nMonth = Math.Max(1, nMonth);

				strItems = strDate.Substring(6, 2);
				nDay = Convert.ToInt16(strItems);
				nDay = Math.Max(1, nDay);
			}

			// Offset 8 holds the 'T' and is skipped. The hour, minute and second sit at offsets 9,
			// 11 and 13. A trailing 'Z' marks UTC, which is converted to local time.
			if(strDate.Length >= 15)
			{
				strItems = strDate.Substring(9, 2);
				nHour = Convert.ToInt16(strItems);

				strItems = strDate.Substring(11, 2);
				nMin = Convert.ToInt16(strItems);

				strItems = strDate.Substring(13, 2);
				nSec = Convert.ToInt16(strItems);
			}

			DateTime dtNew = new DateTime(nYear, nMonth, nDay, nHour, nMin, nSec);
			if(strDate.EndsWith("Z"))
				dtNew = dtNew.ToLocalTime();
			return dtNew;
		}

		/// <summary>
		/// Writes "YYYYMMDDTHHMMSSZ". Each part is zero-padded by prefixing zeros and keeping the
		/// rightmost digits. Example: hour 9 becomes "009", and the last two characters give "09".
		/// The local time is converted to UTC, which the trailing "Z" marks.
		/// </summary>
		private string VCalendarDate(DateTime dtValue)
		{
			string strTemp;
			string strDate = "";

			dtValue = dtValue.ToUniversalTime();

			strTemp = ("0000" + dtValue.Year.ToString());
			strDate = strDate + strTemp.Substring(strTemp.Length - 4, 4);

			strTemp = ("00" + dtValue.Month.ToString());
			strDate = strDate + strTemp.Substring(strTemp.Length - 2, 2);

			strTemp = ("00" + dtValue.Day.ToString());
			strDate = strDate + strTemp.Substring(strTemp.Length - 2, 2);

			strDate = strDate + "T";

			strTemp = ("00" + dtValue.Hour.ToString());
			strDate = strDate + strTemp.Substring(strTemp.Length - 2, 2);

			strTemp = ("00" + dtValue.Minute.ToString());
			strDate = strDate + strTemp.Substring(strTemp.Length - 2, 2);

			strTemp = ("00" + dtValue.Second.ToString());
			strDate = strDate + strTemp.Substring(strTemp.Length - 2, 2);

			strDate = strDate + "Z";
			return strDate;
		}

		/// <summary>
		/// Raises the Property Changed Event for this class.
		/// </summary>
		public virtual void OnPropertyChanged(Property prop)
		{
			// The handler is invoked with this item as sender. It runs synchronously, inside the
			// setter that made the change.
			if (PropertyChanged != null)
				PropertyChanged(this, prop);
		}
		#endregion Methods

		#region Properties

		/// <summary>
		/// This property is used to create this appointment as an all day event.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines whether the appointment is an all day event.")]
		[DefaultValue(false)]
		public bool AllDayEvent
		{
			get
			{
				return m_bAllDayEvent;
			}
			set
			{
				if(m_bAllDayEvent != value)
				{
					m_bAllDayEvent = value;
					OnPropertyChanged(Property.AllDayEvent);
				}
			}
		}

		/// <summary>
		/// This property is color of the appointment background if FillType is Solid
		/// and the starting color if FillType is Gradient.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the background color of the appointment.")]
		[DefaultValue(typeof(Color), "Empty")]
		public Color BackColor
		{
			get
			{
				return m_clrBackColor;
			}
			set
			{
				if (m_clrBackColor != value)
				{
					m_clrBackColor = value;
					OnPropertyChanged(Property.BackColor);
				}
			}
		}

		/// <summary>
		/// This property is ending color of the appointment background if FillType is Gradient.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the secondary background color of the appointment.")]
		[DefaultValue(typeof(Color), "Empty")]
		public Color BackColorTo
		{
			get
			{
				return m_clrBackColorTo;
			}
			set
			{
				if (m_clrBackColorTo != value)
				{
					m_clrBackColorTo = value;
					OnPropertyChanged(Property.BackColorTo);
				}
			}
		}

		/// <summary>
		/// This property is the long body or text of the appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the body of the appointment.")]
		[DefaultValue("")]
		public string Body
		{
			get
			{
				return m_strBody;
			}
			set
			{
				if (m_strBody != value)
				{
					m_strBody = value;
					OnPropertyChanged(Property.Body);
				}
			}
		}

		/// <summary>
		/// This property is the border type of the appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the border type for the appointment.")]
		[DefaultValue(enumBorderType.ThreeD)]
		public enumBorderType BorderType
		{
			get
			{
				return m_enumBorderType;
			}
			set
			{
				// A zero enum value is stored as ThreeD and reported even when nothing changed.
				// Callers can therefore receive BorderType events without a real change.
				if(value == 0)
				{
					m_enumBorderType = enumBorderType.ThreeD;
					OnPropertyChanged(Property.BorderType);
					return;
				}
				if(m_enumBorderType != value)
				{
					m_enumBorderType = value;
					OnPropertyChanged(Property.BorderType);
				}
			}
		}

		/// <summary>
		/// This property is the generic data member used to store short text related to the appointment
		/// which will not be shown on the appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the generic text data for the appointment.")]
		[DefaultValue("")]
		public string Cargo
		{
			get
			{
				return m_strCargo;
			}
			set
			{
				if (m_strCargo != value)
				{
					m_strCargo = value;
					OnPropertyChanged(Property.Cargo);
				}
			}
		}

		/// <summary>
		/// This property is the ContactID of the appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the contact ID of the appointment.")]
		[DefaultValue("")]
		public string ContactID
		{
			get
			{
				return m_strContactID;
			}
			set
			{
				if (m_strContactID != value)
				{
					m_strContactID = value;
					OnPropertyChanged(Property.ContactID);
				}
			}
		}

		/// <summary>
		/// This property is the generic data member used to store numeric data related to the appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the generic numeric data for the appointment.")]
		[DefaultValue(0)]
		public int Data
		{
			get
			{
				return m_nData;
			}
			set
			{
				if (m_nData != value)
				{
					m_nData = value;
					OnPropertyChanged(Property.Data);
				}
			}
		}

		/// <summary>
		/// This property is the ending time of the appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the ending time of the appointment.")]
		public DateTime End
		{
			get
			{
				return m_dtEnd;
			}
			set
			{
				// End is assigned first and then clamped by SetMinMaxTimes, so the value read back
				// may differ from the one assigned. The event fires after the clamp.
				if (m_dtEnd != value)
				{
					m_dtEnd = value;
					SetMinMaxTimes();
					OnPropertyChanged(Property.End);
				}
			}
		}

		/// <summary>
		/// This property is the unique ID of the appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the unique ID of the appointment.")]
		[DefaultValue("")]
		public string EntryID
		{
			get
			{
				return m_strEntryID;
			}
			set
			{
				if (m_strEntryID != value)
				{
					m_strEntryID = value;
					OnPropertyChanged(Property.EntryID);
				}
			}
		}

		/// <summary>
		/// This property is the fill type of the appointment background.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the fill type for the appointment.")]
		[DefaultValue(enumFillType.Gradient)]
		public virtual enumFillType FillType
		{
			get
			{
				return m_enumFillType;
			}
			set
			{
				if (m_enumFillType != value)
				{
					if (value == 0)
					{
						m_enumFillType = enumFillType.Gradient;
					}
					else
					{
						m_enumFillType = value;
					}
				}
				// This runs outside the equality check, so every assignment raises the event. A
				// zero value is stored as Gradient.
				OnPropertyChanged(Property.FillType);
			}
		}

		/// <summary>
		/// This property is the default font of the appointment.  If set to null,
		/// it has not been changed.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the default font for the text in the appointment.")]
		public Font Font
		{
			get
			{
				return m_fntFont;
			}
			set
			{
				// Fonts are compared by reference. An equal but separate Font instance still
				// counts as a change.
				if (m_fntFont != value)
				{
					m_fntFont = value;
					OnPropertyChanged(Property.Font);
				}
			}
		}

		/// <summary>
		/// This property is the second font of the appointment.  If set to null,
		/// it has not been changed.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the secondary font for the text in the appointment.")]
		public Font Font2
		{
			get
			{
				return m_fntFont2;
			}
			set
			{
				if (m_fntFont2 != value)
				{
					m_fntFont2 = value;
					OnPropertyChanged(Property.Font2);
				}
			}
		}

		/// <summary>
		/// This property is the text color of the appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the text color of the appointment.")]
		[DefaultValue(typeof(Color), "Empty")]
		public Color ForeColor
		{
			get
			{
				return m_clrForeColor;
			}
			set
			{
				if (m_clrForeColor != value)
				{
					m_clrForeColor = value;
					OnPropertyChanged(Property.ForeColor);
				}
			}
		}

		/// <summary>
		/// This property is the first image index on the appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Image index for an image associated with the appointment.")]
		[DefaultValue(-1)]
		public int Image1
		{
			get
			{
				return m_nImage1;
			}
			set
			{
				if (m_nImage1 != value)
				{
					m_nImage1 = value;
					OnPropertyChanged(Property.Image);
				}
			}
		}

		/// <summary>
		/// This property is the second image index on the appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Image index for an image associated with the appointment.")]
		[DefaultValue(-1)]
		public int Image2
		{
			get
			{
				return m_nImage2;
			}
			set
			{
				if (m_nImage2 != value)
				{
					m_nImage2 = value;
					OnPropertyChanged(Property.Image);
				}
			}
		}

		/// <summary>
		/// This property is the third image index on the appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Image index for an image associated with the appointment.")]
		[DefaultValue(-1)]
		public int Image3
		{
			get
			{
				return m_nImage3;
			}
			set
			{
				if (m_nImage3 != value)
				{
					m_nImage3 = value;
					OnPropertyChanged(Property.Image);
				}
			}
		}

		/// <summary>
		/// This option specifies the font for the Informational Text.  If not set
		/// by the user, a default is used.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the secondary font for the text in the appointment.")]
		public Font InfoFont
		{
			get
			{
				// Alias of Font2. It shares the same field and the same Font2 event.
				return this.Font2;
			}
			set
			{
				this.Font2 = value;
			}
		}
		/// <summary>
		/// This property is the maximum amount of time in minutes for an appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the maximum amount of time for an appointment.")]
		[DefaultValue(-1)]
		public int MaxTime
		{
			get
			{
				return m_nMaxTime;
			}
			set
			{
				if(m_nMaxTime != value)
				{
					m_nMaxTime = value;
					// Changing a limit re-clamps End immediately against the current Start.
					// Setting MinTime before MaxTime has no effect until MaxTime exceeds it.
					SetMinMaxTimes();
					OnPropertyChanged(Property.MaxTime);
				}
			}
		}

		/// <summary>
		/// This property is the minimum amount of time in minutes for an appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the minimum amount of time for an appointment.")]
		[DefaultValue(-1)]
		public int MinTime
		{
			get
			{
				return m_nMinTime;
			}
			set
			{
				if(m_nMinTime != value)
				{
					m_nMinTime = value;
					// See MaxTime. Only End is adjusted, never Start.
					SetMinMaxTimes();
					OnPropertyChanged(Property.MinTime);
				}
			}
		}

		/// <summary>
		/// This property tags the appointment as a recurring event.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines whether this appointment is a recurring appointment.")]
		[DefaultValue(false)]
		public bool IsRecurring
		{
			get
			{
				return m_bIsRecurring;
			}
			set
			{
				if(m_bIsRecurring != value)
				{
					m_bIsRecurring = value;
					OnPropertyChanged(Property.IsRecurring);
				}
			}
		}

		/// <summary>
		/// This property is the location of the appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the location of an appointment.")]
		[DefaultValue("")]
		public string Location
		{
			get
			{
				return m_strLocation;
			}
			set
			{
				if (m_strLocation != value)
				{
					m_strLocation = value;
					OnPropertyChanged(Property.Location);
				}
			}
		}

		/// <summary>
		/// This property is the location ID of the appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the location ID of an appointment.")]
		[DefaultValue("")]
		public string LocationID
		{
			get
			{
				return m_strLocationID;
			}
			set
			{
				if (m_strLocationID != value)
				{
					m_strLocationID = value;
					OnPropertyChanged(Property.LocationID);
				}
			}
		}

		/// <summary>
		/// This property is used to determine if an appointment is locked.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines if an appointment can be moved with the mouse.")]
		[DefaultValue(false)]
		public bool Locked
		{
			get
			{
				return m_bLocked;
			}
			set
			{
				if(m_bLocked != value)
				{
					m_bLocked = value;
					OnPropertyChanged(Property.Locked);
				}
			}
		}

		/// <summary>
		/// This property is used to determine if an appointment is read only.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines if an appointment is read only.")]
		[DefaultValue(false)]
		public bool ReadOnly
		{
			get
			{
				return m_bReadOnly;
			}
			set
			{
				if(m_bReadOnly != value)
				{
					m_bReadOnly = value;
					OnPropertyChanged(Property.ReadOnly);
				}
			}
		}

		/// <summary>
		/// This property is the record ID, an example would be a database row number.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the record ID for the appointment.")]
		[DefaultValue(0)]
		public int RecordID
		{
			get
			{
				return m_nRecordID;
			}
			set
			{
				if(m_nRecordID != value)
				{
					m_nRecordID = value;
					OnPropertyChanged(Property.RecordID);
				}
			}
		}

		/// <summary>
		/// This property is the amount of minutes before an appointment to fire off an alarm.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines amount of minutes before an appointment to fire alarm.")]
		[DefaultValue(0)]
		public int ReminderMinutesBeforeStart
		{
			get
			{
				return m_nReminderMinBeforeStart;
			}
			set
			{
				if(m_nReminderMinBeforeStart != value)
				{
					m_nReminderMinBeforeStart = value;
					OnPropertyChanged(Property.ReminderMinutesBeforeStart);
				}
			}
		}

		/// <summary>
		/// This property tells is a sound should be played for the appointment alarm.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines if sound should be played when the appointment is active.")]
		[DefaultValue(false)]
		public bool ReminderPlaySound
		{
			get
			{
				return m_bReminderPlaySound;
			}
			set
			{
				if(m_bReminderPlaySound != value)
				{
					m_bReminderPlaySound = value;
					OnPropertyChanged(Property.ReminderPlaySound);
				}
			}
		}

		/// <summary>
		/// This property tells if the appointment is a reminder or alarm type.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines is a reminder or alarm will be associated with the appointment.")]
		[DefaultValue(false)]
		public bool ReminderSet
		{
			get
			{
				return m_bReminderSet;
			}
			set
			{
				if(m_bReminderSet != value)
				{
					m_bReminderSet = value;
					OnPropertyChanged(Property.ReminderSet);
				}
			}
		}

		/// <summary>
		/// This property is the sound file played for an alarm.  If a full path
		/// is not specified a file with the same name must be located in the
		/// directory that the program is running out of.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the sound file to be used as an alarm for the appointment.")]
		[DefaultValue("")]
		public string ReminderSoundFile
		{
			get
			{
				return m_strReminderSoundFile;
			}
			set
			{
				if (m_strReminderSoundFile != value)
				{
					m_strReminderSoundFile = value;
					OnPropertyChanged(Property.ReminderSoundFile);
				}
			}
		}

		/// <summary>
		/// This property is used to determine if an appointment has been selected.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the selected status of an appointment.")]
		[Browsable(false), Bindable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Localizable(true)]
		public bool Selected
		{
			get
			{
				return m_bSelected;
			}
			set
			{
				if(m_bSelected != value)
				{
					m_bSelected = value;
					OnPropertyChanged(Property.Selected);
				}
			}
		}

		/// <summary>
		/// This property is the starting time of the appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the starting time of the appointment.")]
		public DateTime Start
		{
			get
			{
				return m_dtStart;
			}
			set
			{
				// Changing Start can move End, because the limits are applied against the new
				// Start. Only a Start event is raised, even if End moves.
				if (m_dtStart != value)
				{
					m_dtStart = value;
					SetMinMaxTimes();
					OnPropertyChanged(Property.Start);
				}
			}
		}

		/// <summary>
		/// This property is the main subject text rendered on the appointment area.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the main text or subject of the appointment.")]
		[Browsable(false), Bindable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Localizable(true)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public string Subject
		{
			get
			{
				// Alias of Text. Its changes raise both Subject and Text.
				return this.Text;
			}
			set
			{
				this.Text = value;
			}
		}

		/// <summary>
		/// This property is the secondary font for the appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the secondary font for the text in the appointment.")]
		[Browsable(false), Bindable(false)]
		[Localizable(true)]
		public Font SubTextFont
		{
			get
			{
				// Another alias of Font2, as is InfoFont.
				return this.Font2;
			}
			set
			{
				this.Font2 = value;
			}
		}

		/// <summary>
		/// This property is the color of the task bar color of the appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the task bar color of the appointment.")]
		[DefaultValue(typeof(Color), "Empty")]
		public Color TaskBarColor
		{
			get
			{
				return m_clrTaskBarColor;
			}
			set
			{
				if (m_clrTaskBarColor != value)
				{
					m_clrTaskBarColor = value;
					OnPropertyChanged(Property.TaskBarColor);
				}
			}
		}

		/// <summary>
		/// This property is the main task Id of the appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the main task ID of the appointment.")]
		[DefaultValue("")]
		public string TaskID
		{
			get
			{
				return m_strTaskID;
			}
			set
			{
				if (m_strTaskID != value)
				{
					m_strTaskID = value;
					OnPropertyChanged(Property.TaskID);
				}
			}
		}

		/// <summary>
		/// This property is the main text or subject of the appointment.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the main text or subject of the appointment.")]
		[DefaultValue("")]
		public string Text
		{
			get
			{
				return m_strText;
			}
			set
			{
				if (m_strText != value)
				{
					m_strText = value;
					// Subject is reported before Text, so a handler watching either name sees this
					// change.
					OnPropertyChanged(Property.Subject);
					OnPropertyChanged(Property.Text);
				}
			}
		}

		/// <summary>
		/// This property is a VCalendar formatted string of the appointment data.
		/// </summary>
		[Category("Appointments")]
		[Description("Determines the appointment info based on VCalendar formatted text.")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false), Bindable(false), Localizable(true)]
		public string VCalendar
		{
			get
			{
				// Lines end in CRLF. Property values are written unescaped, so a value containing
				// a line break splits into more lines when read back.
				string strText = "BEGIN:VCALENDAR" + "\r\n";
				strText += "PRODID://ZALVEVIK Technologies Inc.//zalvevikAppointmentItem" + "\r\n";
				strText += "VERSION:2.0" + "\r\n";
				strText += "METHOD:PUBLISH" + "\r\n";
				strText += "BEGIN:VEVENT" + "\r\n";
				strText = strText + "DTSTART:" + VCalendarDate(this.Start) + "\r\n";
				strText = strText + "DTEND:" + VCalendarDate(this.End) + "\r\n";
				// Empty strings are omitted. Reading an omitted property back returns an empty
				// string, so a round trip keeps them empty.
				if(this.Location.Length > 0)
				{
					strText = strText + "LOCATION:" + this.Location + "\r\n";
				}

				if(this.EntryID.Length > 0)
				{
					strText = strText + "UID:" + this.EntryID + "\r\n";
				}

				if(this.Text.Length > 0)
				{
					strText = strText + "SUMMARY:" + this.Text + "\r\n";
				}

				if(this.Body.Length > 0)
				{
					strText = strText + "DESCRIPTION:" + this.Body + "\r\n";
				}

				strText += "END:VEVENT" + "\r\n";
				strText += "END:VCALENDAR" + "\r\n";
				return strText;
			}
			set
			{
				string strText = value;

				// Assigns through the properties, so each change raises its event and Start and
				// End are clamped. Start is set before End, so End is clamped against the new
				// Start.
				if(
					(strText.IndexOf("BEGIN:VCALENDAR") >= 0) &&
					(strText.IndexOf("END:VCALENDAR") > 0) &&
					(strText.IndexOf("BEGIN:VEVENT") >= 0) &&
					(strText.IndexOf("END:VEVENT") >= 0)
					)
				{
					// Missing DTSTART or DTEND yields the ReadVCalDate defaults, not the current
					// values.
					this.Start = ReadVCalDate(strText, "DTSTART");
					this.End = ReadVCalDate(strText, "DTEND");
					this.Text = ReadVCalProperty(strText, "SUMMARY");
					this.Location = ReadVCalProperty(strText, "LOCATION");
					this.EntryID = ReadVCalProperty(strText, "UID");
					this.Body = ReadVCalProperty(strText, "DESCRIPTION");
				}
			}
		}

		/// <summary>
		/// This property is an XML formatted string of the appointment data.
		/// </summary>
		[Category("XML")]
		[Description("Determines the XML based description of the class.")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false), Bindable(false), Localizable(true)]
		public string XMLString
		{
			get
			{
				string strXML;
				strXML = "";
				strXML = strXML + "<APPOINTMENT>\r\n";
				// Start and End are always written. Every other element is written only when it
				// differs from its SetDefaults value, so the XML constructor's defaults fill in
				// the rest.
				strXML = strXML + "<Start>" + zalvevikConvert.DateToXML(this.Start) + "</Start>\r\n";
				strXML = strXML + "<End>" + zalvevikConvert.DateToXML(this.End) + "</End>\r\n";
				if(this.AllDayEvent)
				{
					strXML = strXML + "<AllDayEvent>" + this.AllDayEvent.ToString() + "</AllDayEvent>\r\n";
				}
				if(this.BackColor != Color.Empty)
				{
					strXML = strXML + "<BackColor>" + zalvevikConvert.ColorToString(this.BackColor) + "</BackColor>\r\n";
				}
				if(this.BackColorTo != Color.Empty)
				{
					strXML = strXML + "<BackColorTo>" + zalvevikConvert.ColorToString(this.BackColorTo) + "</BackColorTo>\r\n";
				}
				if(this.Body.Length > 0)
				{
					// Free text is escaped with SecurityElement.Escape so that markup characters
					// in the value stay inside the element.
					strXML = strXML + "<Body>" + SecurityElement.Escape(this.Body) + "</Body>\r\n";
				}
				if(this.BorderType != enumBorderType.ThreeD)
				{
					strXML = strXML + "<BorderType>" + this.BorderType.ToString() + "</BorderType>\r\n";
				}
				if(this.Cargo.Length > 0)
				{
					strXML = strXML + "<Cargo>" + SecurityElement.Escape(this.Cargo) + "</Cargo>\r\n";
				}
				if(this.ContactID.Length > 0)
				{
					strXML = strXML + "<ContactID>" + SecurityElement.Escape(this.ContactID) + "</ContactID>\r\n";
				}
				if(this.Data != 0)
				{
					strXML = strXML + "<Data>" + this.Data.ToString() + "</Data>\r\n";
				}
				if(this.EntryID.Length > 0)
				{
					strXML = strXML + "<EntryID>" + SecurityElement.Escape(this.EntryID) + "</EntryID>\r\n";
				}
				if(this.FillType != enumFillType.Gradient)
				{
					strXML = strXML + "<FillType>" + this.FillType.ToString() + "</FillType>\r\n";
				}
				if(this.Font != null)
				{
					strXML = strXML + "<Font>" + zalvevikConvert.FontToString(this.Font) + "</Font>\r\n";
				}
				if(this.Font2 != null)
				{
					strXML = strXML + "<Font2>" + zalvevikConvert.FontToString(this.Font2) + "</Font2>\r\n";
				}
				if(this.ForeColor != Color.Empty)					
				{
					strXML = strXML + "<ForeColor>" + zalvevikConvert.ColorToString(this.ForeColor) + "</ForeColor>\r\n";
				}
				if(this.Image1 != -1)
				{
					strXML = strXML + "<Image1>" + this.Image1.ToString() + "</Image1>\r\n";
				}
				if(this.Image2 != -1)
				{
					strXML = strXML + "<Image2>" + this.Image2.ToString() + "</Image2>\r\n";
				}
				if(this.Image3 != -1)
				{
					strXML = strXML + "<Image3>" + this.Image3.ToString() + "</Image3>\r\n";
				}
				if(this.IsRecurring)
				{
					strXML = strXML + "<IsRecurring>" + this.IsRecurring.ToString() + "</IsRecurring>\r\n";
				}
				if(this.Location.Length > 0)
				{
					strXML = strXML + "<Location>" + SecurityElement.Escape(this.Location) + "</Location>\r\n";
				}
				if(this.LocationID.Length > 0)
				{
					strXML = strXML + "<LocationID>" + SecurityElement.Escape(this.LocationID) + "</LocationID>\r\n";
				}
				if(this.Locked)
				{
					strXML = strXML + "<Locked>" + this.Locked.ToString() + "</Locked>\r\n";
				}
				// -1 is the unset marker, so 0 counts as a set value and is written.
				if(this.MaxTime > -1)
				{
					strXML = strXML + "<MaxTime>" + this.MaxTime.ToString() + "</MaxTime>\r\n";
				}
				if(this.MinTime > -1)
				{
					strXML = strXML + "<MinTime>" + this.MinTime.ToString() + "</MinTime>\r\n";
				}
				if(this.ReadOnly)
				{
					strXML = strXML + "<ReadOnly>" + this.ReadOnly.ToString() + "</ReadOnly>\r\n";
				}
				if(this.RecordID != 0)
				{
					strXML = strXML + "<RecordID>" + this.RecordID.ToString() + "</RecordID>\r\n";
				}
				if(this.ReminderMinutesBeforeStart != 0)
				{
					strXML = strXML + "<ReminderMinutesBeforeStart>" + this.ReminderMinutesBeforeStart.ToString() + "</ReminderMinutesBeforeStart>\r\n";
				}
				if(this.ReminderPlaySound)
				{
					strXML = strXML + "<ReminderPlaySound>" + this.ReminderPlaySound.ToString() + "</ReminderPlaySound>\r\n";
				}
				if(this.ReminderSet)
				{
					strXML = strXML + "<ReminderSet>" + this.ReminderSet.ToString() + "</ReminderSet>\r\n";
				}
				if(this.ReminderSoundFile.Length > 0)
				{
					strXML = strXML + "<ReminderSoundFile>" + SecurityElement.Escape(this.ReminderSoundFile) + "</ReminderSoundFile>\r\n";
				}
				if(this.TaskBarColor != Color.Empty)
				{
					strXML = strXML + "<TaskBarColor>" + zalvevikConvert.ColorToString(this.TaskBarColor) + "</TaskBarColor>\r\n";
				}
				if(this.TaskID.Length > 0)
				{
					strXML = strXML + "<TaskID>" + SecurityElement.Escape(this.TaskID) + "</TaskID>\r\n";
				}
				if(this.Text.Length > 0)
				{
					strXML = strXML + "<Text>" + SecurityElement.Escape(this.Text) + "</Text>\r\n";
				}

				strXML = strXML + "</APPOINTMENT>\r\n";
				return strXML;
			}
			set
			{

			}

		}

		/// <summary>
		/// If a font has been set on a font property, this method will reset it so that the
		/// power of user conversion can be utilized.
		/// </summary>
		public void ResetFonts()
		{
			// Setting a font back to null lets the control fall back to its own font. An event is
			// raised only for a font that was actually set.
			if(m_fntFont != null)
			{
				m_fntFont = null;
				OnPropertyChanged(Property.Font);
			}
			if(m_fntFont2 != null)
			{
				m_fntFont2 = null;
				OnPropertyChanged(Property.Font2);
			}
		}

		#endregion Properties
	}
}
