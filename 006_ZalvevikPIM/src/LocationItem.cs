/*
 * Models a location record with address fields, colors, an image index and numeric and text data,
 * and saves it to and loads it from XML. Each property setter that changes a stored value raises
 * PropertyChanged with the matching Property value. The alias pairs ZipCode/PostalCode and
 * Province/State share storage and raise both names. The XMLString getter writes a LOCATION block
 * that leaves out default values, and the XmlNodeList constructor reads the same element names
 * back through the setters. LocationItemConverter lets design-time code serialization recreate an
 * item through its parameterless constructor, with the property values serialized separately.
 */
using System;
using System.Drawing;
using System.Xml;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Reflection;
using System.Security;
using Zalvevik.Conversion;

namespace Zalvevik.PIM
{
	/// <summary>
	/// LocationItemConverter
	/// </summary>
	[Browsable(false)]
	public class LocationItemConverter : TypeConverter 
	{
		/// <summary>
		/// Adds InstanceDescriptor as a supported target so the designer's code serializer can ask
		/// for one; every other target goes to the base converter.
		/// </summary>
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			if (destinationType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor))
				return true;
			return base.CanConvertTo(context, destinationType);
		}

		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType) 
		{
			// local storage
			zalvevikLocationItem objItem;
			Type type;
			ConstructorInfo constructorInfo;
			Type[] constructorTypes;

			// Only an InstanceDescriptor request for a zalvevikLocationItem is handled here; any
			// other combination reaches base.ConvertTo at the end, as does the case where no
			// parameterless constructor is found.
			if (destinationType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor) && value is zalvevikLocationItem)
			{
				objItem = (zalvevikLocationItem)value;
				type = typeof(zalvevikLocationItem);

				// create defined constructor
				constructorInfo = null;
				constructorTypes = new Type[0];
				// An empty Type array asks for the public parameterless constructor. The
				// descriptor gets no arguments and isComplete false, so the serializer emits a
				// plain constructor call and still writes the item's properties after it.
				constructorInfo = type.GetConstructor(constructorTypes);
				if(constructorInfo != null)
					return new System.ComponentModel.Design.Serialization.InstanceDescriptor(constructorInfo, null, false);
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
	/// <summary>
	/// Summary description for LocationItem.
	/// </summary>
	[ToolboxItem(false)]
	[DefaultProperty("Title")]
	[DefaultEvent("PropertyChanged")]
	[DesignTimeVisible(false)]
	[TypeConverter(typeof(Zalvevik.PIM.LocationItemConverter))]
	[Description("Location Item Description")]
	public class zalvevikLocationItem
	{
		/// <summary>
		/// Identifies the changed property in PropertyChanged notifications; Province and ZipCode
		/// are raised together with State and PostalCode because each pair shares one field.
		/// </summary>
		public enum Property
		{
			Address,
			Address2,
			BackColor,
			BackColorTo,
			Cargo,
			City,
			Country,
			Data,
			EntryID,
			ForeColor,
			Image,
			Owner,
			PostalCode,
			Province,
			RecordID,
			State,
			Title,
			ZipCode
		}

		public delegate void PropChangeHandler(zalvevikLocationItem item, Property prop);
		public event PropChangeHandler	PropertyChanged;

		// private payload data
		private int					m_nImage;
		private int					m_nData;
		private int					m_nRecordID;
		private string				m_strTitle;
		private string				m_strAddress;
		private string				m_strAddress2;
		private string				m_strCity;
		private string				m_strState;
		private string				m_strCountry;
		private string				m_strPostal;
		private string				m_strEntryID;
		private string				m_strOwner;
		private string				m_strCargo;
		private Color				m_clrBackColor;
		private Color				m_clrBackColorTo;
		private Color				m_clrForeColor;

		/// <summary>
		/// Empty constructor
		/// </summary>
		public zalvevikLocationItem()
		{
			// SetDefaults runs first so every string starts as an empty string rather than null;
			// CreateEntryID then replaces the empty EntryID with a generated one.
			SetDefaults();
			CreateEntryID();
		}

		/// <summary>
		/// Parameter constructor
		/// </summary>
		public zalvevikLocationItem(string strTitle)
		{
			// Title is written to the field directly, so no PropertyChanged is raised; no handler
			// can be subscribed during construction anyway.
			SetDefaults();
			CreateEntryID();
			m_strTitle = strTitle;
		}

		/// <summary>
		/// Parameter constructor
		/// </summary>
		public zalvevikLocationItem(string strTitle, string strEntryID)
		{
			// Keeps the caller's entry ID instead of calling CreateEntryID, so the item carries an
			// existing identity.
			SetDefaults();
			m_strTitle = strTitle;
			m_strEntryID = strEntryID;
		}

		/// <summary>
		/// Copy constructor
		/// </summary>
		public zalvevikLocationItem(zalvevikLocationItem objLocation)
		{
			// Copies every field, including EntryID, so the copy and the source share one ID;
			// PropertyChanged subscribers are not copied. SetDefaults is not needed because every
			// field is assigned here. A null objLocation throws NullReferenceException at the
			// first read.
			m_strTitle = objLocation.Title;
			m_strEntryID = objLocation.EntryID;
			m_strAddress = objLocation.Address;
			m_strAddress2 = objLocation.Address2;
			m_strCity = objLocation.City;
			m_strCountry = objLocation.Country;
			m_strState = objLocation.State;
			m_strPostal = objLocation.PostalCode;
			m_strOwner = objLocation.Owner;
			m_strCargo = objLocation.Cargo;
			m_nImage =  objLocation.Image;
			m_nData = objLocation.Data;
			m_nRecordID = objLocation.RecordID;
			BackColor = objLocation.BackColor;
			BackColorTo = objLocation.BackColorTo;
			ForeColor = objLocation.ForeColor;
		}

		/// <summary>
		/// Parameter constructor
		/// </summary>
		public zalvevikLocationItem(XmlNodeList xmlNodes)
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
			// Each child node is matched by its upper-cased name, so element names are
			// case-insensitive. Unknown names are ignored, and a repeated name keeps its last
			// value. EntryID is not generated here, so it stays empty unless an ENTRYID element is
			// present.
			for(nIndex = 0; nIndex < nCount; nIndex++)
			{
				xmlNode = xmlNodes[nIndex];
				// ToUpperInvariant keeps the match independent of the current culture's casing
				// rules.
				strName = xmlNode.Name.ToUpperInvariant();
				strValue = xmlNode.InnerText;

				if(strName == "ADDRESS")
					Address = strValue;

				if(strName == "ADDRESS2")
					Address2 = strValue;

				// StringToColor reads back the text that XMLString wrote with ColorToString.
				if(strName == "BACKCOLOR")
					BackColor = zalvevikConvert.StringToColor(strValue);
						
				if(strName == "BACKCOLORTO")
					BackColorTo = zalvevikConvert.StringToColor(strValue);

				if(strName == "CARGO")
					Cargo = strValue;
						
				if(strName == "CITY")
					City = strValue;
										
				if(strName == "COUNTRY") 
					Country = strValue;
						
				// Convert.ToInt32 throws FormatException on non-numeric text, which aborts the
				// whole construction; the same holds for IMAGE and RECORDID.
				if(strName == "DATA")
					Data = Convert.ToInt32(strValue);

				if(strName == "ENTRYID")
					EntryID = strValue;
					
				if(strName == "FORECOLOR")
					ForeColor = zalvevikConvert.StringToColor(strValue);
								
				if(strName == "IMAGE")
					Image = Convert.ToInt32(strValue);

				if(strName == "OWNER")
					Owner = strValue;
										
				if(strName == "RECORDID") 
					RecordID = Convert.ToInt32(strValue);
						
				if(strName == "STATE") 
					State = strValue;
										
				if(strName == "TITLE") 
					Title = strValue;
										
				// ZIPCODE goes through ZipCode into PostalCode; XMLString writes the postal code
				// under the ZipCode name, so it round-trips.
				if(strName == "ZIPCODE") 
					ZipCode = strValue;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Bindable(false)]
		[Browsable(false)]
		[Localizable(true)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public void SetDefaults()
		{
			// Fields are written directly, so a reset raises no PropertyChanged even when values
			// change. These defaults are exactly the values XMLString omits: empty strings,
			// Color.Empty, 0 for Data and RecordID, and -1 for Image.
			m_strAddress = "";
			m_strAddress2 = "";
			m_strCity = "";
			m_strState = "";
			m_strCountry = "";
			m_strPostal = "";
			m_strTitle = "";
			m_strEntryID = "";
			m_strOwner = "";
			m_strCargo = "";
			m_nImage = -1;
			m_nRecordID = 0;
			m_nData = 0;
			m_clrBackColor = Color.Empty;
			m_clrBackColorTo = Color.Empty;
			m_clrForeColor = Color.Empty;
		}
		
		/// <summary>
		/// One generator for every entry ID, so items made in the same instant get different IDs.
		/// </summary>
		private static Random m_rndEntryID = new Random();

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Bindable(false)]
		[Browsable(false)]
		[Localizable(true)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public void CreateEntryID()
		{
			// local storage 
			DateTime dt;
			string strID;
			Random rnd;
			
			dt = DateTime.Now;
			rnd = m_rndEntryID;
			strID = String.Empty;

			// Random.Next(65, 90) excludes its upper bound, so each letter code is 65 to 89, which
			// is A to Y in ASCII.
			strID += (char)rnd.Next(65, 90);
			strID += (char)rnd.Next(65, 90);
			strID += (char)rnd.Next(65, 90);
			// Next(32000) yields 0 to 31999 and is appended without padding, so the ID length
			// varies. For example, letters QFB, number 1234, letter K, second 5 and millisecond 42
			// give QFB1234K542.
			strID += rnd.Next(32000).ToString();
			strID += (char)rnd.Next(65, 90);
			// Second and millisecond are appended unpadded, e.g. second 5 and millisecond 42 give
			// "542".
			strID += dt.Second.ToString() + dt.Millisecond.ToString();

			m_strEntryID = strID;
		}
	
		/// <summary>
		/// The null check makes a change with no subscribers do nothing. The method is virtual so a
		/// derived class can react to notifications or suppress them.
		/// </summary>
		public virtual void OnPropertyChanged(Property prop)
		{
			if (PropertyChanged != null)
				PropertyChanged(this, prop);
		}

		/// <summary>
		/// Determines the primary address for the location.
		/// </summary>
		[Description("Determines the primary address for the location.")]
		[Category("Locations")]
		[DefaultValue("")]
		public string Address 
		{
			get{ return m_strAddress; }
			set
			{ 
				// String != compares values, so assigning an equal string raises nothing; the
				// other stored-field setters follow the same compare-then-notify pattern.
				if(m_strAddress != value)
				{
					m_strAddress = value;
					OnPropertyChanged(Property.Address);
				}
			}
		}

		/// <summary>
		/// Determines the secondary address for the location.
		/// </summary>
		[Description("Determines the secondary address for the location.")]
		[DefaultValue("")]
		[Category("Locations")]
		public string Address2
		{
			get{ return m_strAddress2; }
			set
			{ 
				if(m_strAddress2 != value)
				{
					m_strAddress2 = value;
					OnPropertyChanged(Property.Address2);
				}
			}
		}
		
		/// <summary>
		/// Determines the background color of the location.
		/// </summary>
		[Description("Determines the background color of the location.")]
		[Category("Locations")]
		[DefaultValue(typeof(Color), "Empty")]
		public Color BackColor
		{
			get{ return m_clrBackColor; }
			set
			{ 
				if(m_clrBackColor != value)
				{
					m_clrBackColor = value;
					OnPropertyChanged(Property.BackColor);
				}
			}
		}

		/// <summary>
		/// Determines the secondary background color of the location.
		/// </summary>
		[Description("Determines the secondary background color of the location.")]
		[Category("Locations")]
		[DefaultValue(typeof(Color), "Empty")]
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
		/// Determines the generic text data for the location.
		/// </summary>
		[Description("Determines the generic text data for the location.")]
		[Category("Locations")]
		[DefaultValue("")]
		public string Cargo 
		{
			get{ return m_strCargo; }
			set
			{ 
				if(m_strCargo != value)
				{
					m_strCargo = value;
					OnPropertyChanged(Property.Cargo);
				}
			}
		}

		/// <summary>
		/// Determines the city for the location.
		/// </summary>
		[Description("Determines the city for the location.")]
		[Category("Locations")]
		[DefaultValue("")]
		public string City 
		{
			get{ return m_strCity; }
			set
			{ 
				if(m_strCity != value)
				{
					m_strCity = value;
					OnPropertyChanged(Property.City);
				}
			}
		}

		/// <summary>
		/// Determines the country for the location.
		/// </summary>
		[Description("Determines the country for the location.")]
		[Category("Locations")]
		[DefaultValue("")]
		public string Country 
		{
			get{ return m_strCountry; }
			set
			{ 
				if(m_strCountry != value)
				{
					m_strCountry = value;
					OnPropertyChanged(Property.Country);
				}
			}
		}

		/// <summary>
		/// Determines the generic numeric data for the location.
		/// </summary>
		[Description("Determines the generic numeric data for the location.")]
		[Category("Locations")]
		[DefaultValue(0)]
		public int Data 
		{
			get{ return m_nData; }
			set
			{ 
				if(m_nData != value)
				{
					m_nData = value;
					OnPropertyChanged(Property.Data);
				}
			}
		}

		/// <summary>
		/// Determines the entry ID for the location.
		/// </summary>
		[Description("Determines the entry ID for the location.")]
		[Category("Locations")]
		[DefaultValue("")]
		public string EntryID 
		{
			get{ return m_strEntryID; }
			set
			{ 
				if(m_strEntryID != value)
				{
					m_strEntryID = value;
					OnPropertyChanged(Property.EntryID);
				}
			}
		}

		/// <summary>
		/// Determines the foreground color of the location.
		/// </summary>
		[Description("Determines the foreground color of the location.")]
		[Category("Locations")]
		[DefaultValue(typeof(Color), "Empty")]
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
		/// Image index for an image associated with the location.
		/// </summary>
		[Description("Image index for an image associated with the location.")]
		[Category("Locations")]
		[DefaultValue(-1)]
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
		/// Determines the owner for the location.
		/// </summary>
		[Description("Determines the owner for the location.")]
		[Category("Locations")]
		[DefaultValue("")]
		public string Owner 
		{
			get{ return m_strOwner; }
			set
			{ 
				if(m_strOwner != value)
				{
					m_strOwner = value;
					OnPropertyChanged(Property.Owner);
				}
			}
		}

		/// <summary>
		/// Determines the postal code for the location.
		/// </summary>
		[Description("Determines the postal code for the location.")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Bindable(false)]
		[Browsable(false)]
		[Localizable(true)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public string PostalCode 
		{
			get{ return m_strPostal; }
			set
			{ 
				if(m_strPostal != value)
				{
					// ZipCode reads this same field, so listeners watching either name are told
					// about the change.
					m_strPostal = value;
					OnPropertyChanged(Property.PostalCode);
					OnPropertyChanged(Property.ZipCode);
				}
			}
		}

		/// <summary>
		/// Determines the province for the location.
		/// </summary>
		[Description("Determines the province for the location.")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Bindable(false)]
		[Browsable(false)]
		[Localizable(true)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public string Province 
		{
			// Province has no storage of its own; reads and writes go through State, which raises
			// both Province and State.
			get{ return this.State; }
			set{ this.State = value; }
		}

		/// <summary>
		/// Determines the record ID for the location.
		/// </summary>
		[Description("Determines the record ID for the location.")]
		[Category("Locations")]
		[DefaultValue(0)]
		public int RecordID
		{
			get{ return m_nRecordID; }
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
		/// Determines the state/province for the location.
		/// </summary>
		[Description("Determines the state/province for the location.")]
		[Category("Locations")]
		[DefaultValue("")]
		public string State 
		{
			get{ return m_strState; }
			set
			{ 
				if(m_strState != value)
				{
					// Province is raised first, then State; a handler sees the new value under
					// both names.
					m_strState = value;
					OnPropertyChanged(Property.Province);
					OnPropertyChanged(Property.State);
				}
			}
		}

		/// <summary>
		/// Determines the title for the location.
		/// </summary>
		[Description("Determines the title for the location.")]
		[Category("Locations")]
		[DefaultValue("")]
		public string Title 
		{
			get{ return m_strTitle; }
			set
			{ 
				if(m_strTitle != value)
				{
					m_strTitle = value;
					OnPropertyChanged(Property.Title);
				}
			}
		}

		/// <summary>
		/// Determines the zip code for the location.
		/// </summary>
		[Description("Determines the zip code for the location.")]
		[Category("Locations")]
		[DefaultValue("")]
		public string ZipCode 
		{
			// Alias of PostalCode. PostalCode is hidden from the designer while ZipCode is
			// browsable, so design-time editing and the XML both use the ZipCode name.
			get{ return this.PostalCode; }
			set{ this.PostalCode = value; }
		}

		/// <summary>
		/// Determines the XML based description of the class.
		/// </summary>
		[Description("Determines the XML based description of the class.")]
		[Category("XML")]
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		[Bindable(false)]
		[Localizable(true)]	
		public string XMLString 
		{
			get
			{ 
				// local storage
				string strXML;
				
				strXML = "";

				// Each string property must be non-null when this runs, because its Length is
				// read, and the setters accept null.
				strXML += "<LOCATION>\r\n";

				// Text values are escaped with SecurityElement.Escape, so markup characters stay
				// inside their element.
				if(Address.Length > 0)
					strXML += "<Address>" + SecurityElement.Escape(Address) + "</Address>\r\n";

				if(Address2.Length > 0)
					strXML += "<Address2>" + SecurityElement.Escape(Address2) + "</Address2>\r\n";

				// Colors go through ColorToString and are not escaped; the XmlNodeList constructor
				// reads them back with StringToColor.
				if(BackColor != Color.Empty)
					strXML += "<BackColor>" + zalvevikConvert.ColorToString(BackColor) + "</BackColor>\r\n";
						
				if(BackColorTo != Color.Empty)
					strXML += "<BackColorTo>" + zalvevikConvert.ColorToString(BackColorTo) + "</BackColorTo>\r\n";

				if(Cargo.Length > 0)
					strXML += "<Cargo>" + SecurityElement.Escape(Cargo) + "</Cargo>\r\n";

				if(City.Length > 0)
					strXML += "<City>" + SecurityElement.Escape(City) + "</City>\r\n";
									
				if(Country.Length > 0) 
					strXML += "<Country>" + SecurityElement.Escape(Country) + "</Country>\r\n";

				// Data and RecordID are omitted at 0 and Image at -1, the SetDefaults values, so a
				// reloaded item gets the same numbers back from its defaults.
				if(Data != 0)
					strXML += "<Data>" + Data.ToString() + "</Data>\r\n";

				if(EntryID.Length > 0)
					strXML += "<EntryID>" + SecurityElement.Escape(EntryID) + "</EntryID>\r\n";
					
				if(ForeColor != Color.Empty)
					strXML += "<ForeColor>" + zalvevikConvert.ColorToString(ForeColor) + "</ForeColor>\r\n";
								
				if(Image != -1)
					strXML += "<Image>" + Image.ToString() + "</Image>\r\n";

				if(Owner.Length > 0)
					strXML += "<Owner>" + SecurityElement.Escape(Owner) + "</Owner>\r\n";
									
				if(RecordID != 0) 
					strXML += "<RecordID>" + RecordID.ToString() + "</RecordID>\r\n";

				// Province is not written separately because it is the same field as State.
				if(State.Length > 0) 
					strXML += "<State>" + SecurityElement.Escape(State) + "</State>\r\n";

				if(Title.Length > 0) 
					strXML += "<Title>" + SecurityElement.Escape(Title) + "</Title>\r\n";
									
				if(ZipCode.Length > 0) 
					strXML += "<ZipCode>" + SecurityElement.Escape(ZipCode) + "</ZipCode>\r\n";
					
				strXML += "</LOCATION>\r\n";
						
				return strXML;
			}

			// Assigning XMLString does nothing; XML is read back by the XmlNodeList constructor.
			set{;}
		}
	}
}
