/*
 * Describes how a range of days is shown: start and end dates, colors, font, fill type, image,
 * text, and linked contact, location and task IDs. Setters raise PropertyChanged with a Property
 * value when the stored value changes; FillType is the exception and raises on every assignment.
 * The two-date constructor puts the earlier date in Start. The XmlNodeList constructor reads
 * DAYFORMAT child elements by upper-cased name through the setters. The XMLString getter writes
 * them back, always including Start and End and leaving out other values at their defaults.
 */
using System;
using System.Xml;
using System.Drawing;
using System.Security;
using System.ComponentModel;
using System.ComponentModel.Design;
using Zalvevik.Conversion;

namespace Zalvevik.PIM
{
	/// <summary>
	/// Summary description for DayFormat.
	/// </summary>
	[ToolboxItem(false)]
	[DefaultProperty("Start")]
	[DefaultEvent("PropertyChanged")]
	[DesignTimeVisible(false)]
	[TypeConverter(typeof(Zalvevik.PIM.DayFormatConverter))]
	[Description("Day Format Description")]
	public partial class zalvevikDayFormat
	{
		public enum Property
		{
			BackColor, 
			BackColorTo,
			ContactID,
			Enabled,
			End,
			FillType,
			Font,
			ForeColor,
			Image,
			LocationID,
			Start,
			TaskID,
			Text
		}


		public delegate void PropChangeHandler(zalvevikDayFormat item, Property prop);
		public event PropChangeHandler	PropertyChanged;

		// private payload data
		private DateTime		m_dtStart;
		private DateTime		m_dtEnd;
		private string			m_strText;
		private string			m_strContactID;
		private string			m_strLocationID;
		private string			m_strTaskID;
		private Color			m_clrBackColor;
		private Color			m_clrBackColorTo;
		private Color			m_clrForeColor;
		private bool			m_bEnabled;
		private int				m_nImage;
		private Font			m_fntFont;
		private enumFillType	m_enumFillType;

		/// <summary>
		/// Empty constructor
		/// </summary>
		public zalvevikDayFormat()
		{
			// set defaults
			SetDefaults();
		}

		/// <summary>
		/// Parameter constructor
		/// </summary>
		public zalvevikDayFormat(DateTime dtStart, DateTime dtEnd)
		{
			// set defaults
			SetDefaults();

			// Reversed arguments are swapped rather than rejected: passing 14:00 as start and
			// 09:00 as end gives Start 09:00 and End 14:00. The fields are set directly, so no
			// events fire. Only this constructor orders the pair; the Start and End setters and
			// the XML constructor accept any order.
			if(dtEnd < dtStart)
			{
				m_dtStart = dtEnd;
				m_dtEnd = dtStart;
				return;
			}
			m_dtStart = dtStart;
			m_dtEnd = dtEnd;
		}

		/// <summary>
		/// Parameter constructor
		/// </summary>
		public zalvevikDayFormat(XmlNodeList xmlNodes)
		{
			// local storage
			int nCount;
			int nIndex;
			XmlNode xmlNode = null;
			string strName;
			string strValue;

			// set defaults
			SetDefaults();
					
			// fill in properties
			nCount = xmlNodes.Count;
			// Names are upper-cased with the invariant culture, so element names match in any
			// case. Unknown names are skipped, and a repeated name keeps its last value. A value
			// that fails to convert, such as non-numeric IMAGE text, throws and aborts
			// construction.
			for(nIndex = 0; nIndex < nCount; nIndex++)
			{
				xmlNode = xmlNodes[nIndex];
				strName = xmlNode.Name.ToUpperInvariant();
				strValue = xmlNode.InnerText;
							
				if(strName == "BACKCOLOR")
					BackColor = zalvevikConvert.StringToColor(strValue);
						
				if(strName == "BACKCOLORTO")
					BackColorTo = zalvevikConvert.StringToColor(strValue);

				if(strName == "CONTACTID")
					ContactID = strValue;

				// Convert.ToBoolean accepts True or False in any letter case, which covers the
				// text that Enabled.ToString() produces in XMLString.
				if(strName == "ENABLED")
					Enabled = Convert.ToBoolean(strValue);

				// START and END are parsed from the element's child nodes, not its text, matching
				// XMLString, which places DateToXML output unescaped inside Start and End.
				if(strName == "END")
					End = zalvevikConvert.XMLToDate(xmlNode.ChildNodes);

				// Goes through the FillType setter, so a Blank value read from the XML is stored
				// as None.
				if(strName == "FILLTYPE")
					FillType = zalvevikConvert.StringToFillType(strValue);
					
				if(strName == "FONT")
					Font = zalvevikConvert.StringToFont(strValue);
							
				if(strName == "FORECOLOR")
					ForeColor = zalvevikConvert.StringToColor(strValue);
								
				if(strName == "IMAGE")
					Image = Convert.ToInt32(strValue);

				if(strName == "LOCATIONID")
					LocationID = strValue;

				if(strName == "START")
					Start = zalvevikConvert.XMLToDate(xmlNode.ChildNodes);
					
				if(strName == "TASKID")
					TaskID = strValue;

				if(strName == "TEXT")
					Text = strValue;
			}
		}

		/// <summary>
		/// The null check keeps a change with no subscribers from throwing. The method is virtual
		/// so derived classes can change how notifications go out.
		/// </summary>
		public virtual void OnPropertyChanged(Property prop)
		{
			if (PropertyChanged != null)
				PropertyChanged(this, prop);
		}

		/// <summary>
		/// Determines the background color of the day.
		/// </summary>
		[Description("Determines the background color of the day.")]
		[Category("Day Format")]
		public Color BackColor
		{
			get{ return m_clrBackColor; }
			set
			{ 
				// The value is compared before storing, so reassigning the current color raises
				// nothing; the other setters, except FillType, follow the same pattern.
				if(m_clrBackColor != value)
				{
					m_clrBackColor = value;
					OnPropertyChanged(Property.BackColor);
				}
			}
		}

		/// <summary>
		/// Determines the secondary background color of the day.
		/// </summary>
		[Description("Determines the secondary background color of the day.")]
		[Category("Day Format")]
		public Color BackColorTo
		{
			get{ return m_clrBackColorTo; }
			set
			{ 
				if(m_clrBackColorTo != value)
				{
					m_clrBackColorTo = value;
					OnPropertyChanged(Property.BackColorTo);
				}
			}
		}

		/// <summary>
		/// Determines the Contact ID for the day(s).
		/// </summary>
		[Description("Determines the Contact ID for the day(s).")]
		[Category("Day Format")]
		public string ContactID
		{
			get{ return m_strContactID; }
			set
			{ 
				if(m_strContactID != value)
				{
					m_strContactID = value;
					OnPropertyChanged(Property.ContactID);
				}
			}
		}

		/// <summary>
		/// Determines whether the day is enabled or not.
		/// </summary>
		[Description("Determines whether the day is enabled or not.")]
		[Category("Day Format")]
		public bool Enabled
		{
			get{ return m_bEnabled; }
			set
			{ 
				if(m_bEnabled != value)
				{
					m_bEnabled = value;
					OnPropertyChanged(Property.Enabled);
				}
			}
		}

		/// <summary>
		/// Determines the ending date of the format.
		/// </summary>
		[Description("Determines the ending date of the format.")]
		[Category("Day Format")]
		public DateTime End
		{
			get{ return m_dtEnd; }
			set
			{ 
				if(m_dtEnd != value)
				{
					m_dtEnd = value;
					OnPropertyChanged(Property.End);
				}
			}
		}

		/// <summary>
		/// Determines the fill type for the day.
		/// </summary>
		[Description("Determines the fill type for the day.")]
		[Category("Day Format")]
		public virtual enumFillType FillType
		{
			get{ return m_enumFillType; }
			set
			{ 
				if(m_enumFillType != value)
				{
					// Blank is stored as None. For example, with None stored, assigning Blank
					// enters this branch, stores None and notifies, although the stored value did
					// not change.
					if(value == enumFillType.Blank)
						m_enumFillType = enumFillType.None;
					else
						m_enumFillType = value;
				}
				// This call sits outside the if, so PropertyChanged fires on every assignment,
				// including one with an equal value.
				OnPropertyChanged(Property.FillType);
			}
		}

		/// <summary>
		/// Determines the default font for the text in the day.
		/// </summary>
		[Description("Determines the default font for the text in the day.")]
		[Category("Day Format")]
		public Font Font
		{
			get{ return m_fntFont; }
			set
			{ 
				if(m_fntFont != value)
				{
					m_fntFont = value;
					OnPropertyChanged(Property.Font);
				}
			}
		}

		/// <summary>
		/// Determines the text color of the day.
		/// </summary>
		[Description("Determines the text color of the day.")]
		[Category("Day Format")]
		public Color ForeColor
		{
			get{ return m_clrForeColor; }
			set
			{ 
				if(m_clrForeColor != value)
				{
					m_clrForeColor = value;
					OnPropertyChanged(Property.ForeColor);
				}
			}
		}

		/// <summary>
		/// Image index for an image associated with the day.
		/// </summary>
		[Description("Image index for an image associated with the day.")]
		[Category("Day Format")]
		public int Image
		{
			get{ return m_nImage; }
			set
			{ 
				if(m_nImage != value)
				{
					m_nImage = value;
					OnPropertyChanged(Property.Image);
				}
			}
		}
		/// <summary>
		/// Determines the Location ID for the day(s).
		/// </summary>
		[Description("Determines the Location ID for the day(s).")]
		[Category("Day Format")]
		public string LocationID
		{
			get{ return m_strLocationID; }
			set
			{ 
				if(m_strLocationID != value)
				{
					m_strLocationID = value;
					OnPropertyChanged(Property.LocationID);
				}
			}
		}

		/// <summary>
		/// Determines the starting date of the format.
		/// </summary>
		[Description("Determines the starting date of the format.")]
		[Category("Day Format")]
		public DateTime Start
		{
			get{ return m_dtStart; }
			set
			{ 
				if(m_dtStart != value)
				{
					m_dtStart = value;
					OnPropertyChanged(Property.Start);
				}
			}
		}

		/// <summary>
		/// Determines the Task ID for the day(s).
		/// </summary>
		[Description("Determines the Task ID for the day(s).")]
		[Category("Day Format")]
		public string TaskID
		{
			get{ return m_strTaskID; }
			set
			{ 
				if(m_strTaskID != value)
				{
					m_strTaskID = value;
					OnPropertyChanged(Property.TaskID);
				}
			}
		}
		
		/// <summary>
		/// Determines the main text for the day.
		/// </summary>
		[Description("Determines the main text for the day.")]
		[Category("Day Format")]
		public string Text
		{
			get{ return m_strText; }
			set
			{ 
				if(m_strText != value)
				{
					m_strText = value;
					OnPropertyChanged(Property.Text);
				}
			}
		}

		/// <summary>
		/// Determines the XML based description of the class.
		/// </summary>
		[Description("Determines the XML based description of the class.")]
		[Category("XML")]
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[BrowsableAttribute(false)]
		[Bindable(false)]
		[Localizable(true)]	
		public string XMLString
		{
			get
			{ 
				// local storage
				string strXML;
				
				// Built by string concatenation. ContactID, LocationID, TaskID and Text must be
				// non-null here because Length is read on each.
				strXML = "";
				strXML += "<DAYFORMAT>\r\n";
				// Start and End are always written, unlike the optional elements below, which
				// appear only when they differ from their defaults.
				strXML += "<Start>" + zalvevikConvert.DateToXML(Start) + "</Start>\r\n";
				strXML += "<End>" + zalvevikConvert.DateToXML(End) + "</End>\r\n";
						
				if(BackColor != Color.Empty)
					strXML += "<BackColor>" + zalvevikConvert.ColorToString(BackColor) + "</BackColor>\r\n";
						
				if(BackColorTo != Color.Empty)
					strXML += "<BackColorTo>" + zalvevikConvert.ColorToString(BackColorTo) + "</BackColorTo>\r\n";
					
				// Text values are escaped with SecurityElement.Escape, so markup characters stay
				// inside their element.
				if(ContactID.Length > 0)
					strXML += "<ContactID>" + SecurityElement.Escape(ContactID) + "</ContactID>\r\n";

				// Only false is written, as the text False. On reading, an absent Enabled element
				// leaves the value SetDefaults gave.
				if(!Enabled)
					strXML += "<Enabled>" + Enabled.ToString() + "</Enabled>\r\n";

				// FillType.ToString writes the enum name, which the XML constructor reads back
				// with StringToFillType; None is omitted.
				if(FillType != enumFillType.None)
					strXML += "<FillType>" + FillType.ToString() + "</FillType>\r\n";
					
				// A null Font is omitted; otherwise FontToString writes it, and the XML
				// constructor restores it with StringToFont.
				if(Font != null)
					strXML += "<Font>" + zalvevikConvert.FontToString(Font) + "</Font>\r\n";
							
				if(ForeColor != Color.Empty)
					strXML += "<ForeColor>" + zalvevikConvert.ColorToString(ForeColor) + "</ForeColor>\r\n";
								
				// Image is omitted at -1, so a reloaded format without an Image element keeps the
				// value SetDefaults gave.
				if(Image != -1)
					strXML += "<Image>" + Image.ToString() + "</Image>\r\n";

				if(LocationID.Length > 0)
					strXML += "<LocationID>" + SecurityElement.Escape(LocationID) + "</LocationID>\r\n";

				if(TaskID.Length > 0)
					strXML += "<TaskID>" + SecurityElement.Escape(TaskID) + "</TaskID>\r\n";
				
				if(Text.Length > 0)
					strXML += "<Text>" + SecurityElement.Escape(Text) + "</Text>\r\n";
					
				strXML += "</DAYFORMAT>\r\n";
						
				return strXML;
			}

			// Assigning XMLString does nothing; a format is loaded from XML through the
			// XmlNodeList constructor.
			set{;}
		}
	}
}
