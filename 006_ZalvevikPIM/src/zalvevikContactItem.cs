/*
 * Holds one contact record as text, integer and colour fields, and reports each change through
 * PropertyChanged, naming the field with a Property value. Every public setter raises the event
 * only when the new value differs from the stored one. SetDefaults and the field-level writes in
 * the constructors change values without raising it. An item can be built empty with a generated
 * entry ID, from a title, from a title with an existing ID, as a copy of another item, or from XML
 * child nodes. XMLString writes those nodes back, and ContactItemConverter lets the designer
 * recreate an item through its parameterless constructor.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Security;
using System.Xml;

namespace Zalvevik.PIM
{
	/// <summary>
	/// Summary description for ContactItem.
	/// </summary>

	[DefaultEvent("PropertyChanged"), DefaultProperty("Title"), Description("Contact Item Description"), DesignTimeVisible(false), ToolboxItem(false), TypeConverter( typeof( ContactItemConverter ) ) ]
	public class zalvevikContactItem
	{
		#region Properties
	
		/// <summary>
		/// Handlers get the item that changed and which of its properties changed; the new value is
		/// read back from the item itself.
		/// </summary>
		public delegate void PropChangeHandler( zalvevikContactItem item, Property prop );
		/// <summary>
		/// One value per public data property, listed alphabetically, passed to OnPropertyChanged
		/// by the matching setter.
		/// </summary>
		public enum Property 
		{
			Address,
			BackColor,
			BackColorTo,
			Body,
			Cargo,
			City,
			CompanyName,
			Country,
			Data,
			Email,
			EntryID,
			FaxNumber,
			FirstName,
			ForeColor,
			Image,
			LastName,
			PostalCode,
			RecordID,
			State,
			Subject,
			TelephoneNumber,
			Title
		};
		#endregion

		#region Variables
		/// <summary>
		/// Null while no handler is attached, which is why OnPropertyChanged tests it before
		/// raising.
		/// </summary>
		public event PropChangeHandler PropertyChanged;

		/// <summary>
		/// -1 is the "no image" value given by SetDefaults; XMLString leaves the Image element out
		/// while it holds -1.
		/// </summary>
		int m_nImage;
		string m_strTitle;
		string m_strEntryID;
		string m_strEmail;
		string m_strAddress;
		string m_strBody;
		string m_strCity;
		string m_strCompanyName;
		string m_strCountry;
		string m_strFaxNumber;
		string m_strFirstName;
		string m_strLastName;
		string m_strPostalCode;
		string m_strState;
		string m_strSubject;
		string m_strTelephoneNumber;
		string m_strCargo;

		/// <summary>
		/// Color.Empty in any of these three means "not set", so XMLString writes no element for
		/// it.
		/// </summary>
		Color m_clrBackColor;
		Color m_clrBackColorTo;
		Color m_clrForeColor;
		/// <summary>
		/// Data and RecordID default to 0, and XMLString omits them while they are 0.
		/// </summary>
		int m_nData;
		int	m_nRecordID;
		#endregion

		#region Constructors
		/// <summary>
		/// Starts from SetDefaults, then replaces the empty entry ID with a generated one.
		/// </summary>
		public zalvevikContactItem()
		{
			SetDefaults(); 
			CreateEntryID();
		}
		public zalvevikContactItem( string strTitle )
		{
			SetDefaults();
			CreateEntryID();
			// Written to the field, not through Title, so no PropertyChanged is raised.
			m_strTitle = strTitle;
		}
		/// <summary>
		/// No ID is generated here; strEntryID is stored exactly as given, even if empty, which
		/// lets a stored item keep its identity.
		/// </summary>
		public zalvevikContactItem( string strTitle, string strEntryID )
		{
			SetDefaults();
			m_strTitle = strTitle;
			m_strEntryID = strEntryID;
		}
		/// <summary>
		/// The setters run, but the new object has no handlers yet, so the base OnPropertyChanged
		/// raises nothing. EntryID is copied as well, so the copy and the source share one ID.
		/// </summary>
		public zalvevikContactItem( zalvevikContactItem objContact )
		{	
			SetDefaults();
	
			Address =  objContact.Address;
			Body = objContact.Body;
			Cargo =  objContact.Cargo;
			City = objContact.City;
			CompanyName =  objContact.CompanyName;
			Country = objContact.Country;
			Email = objContact.Email;
			EntryID = objContact.EntryID;
			FaxNumber = objContact.FaxNumber;
			FirstName = objContact.FirstName;
			LastName = objContact.LastName;
			PostalCode = objContact.PostalCode;
			State = objContact.State;
			Subject = objContact.Subject;
			TelephoneNumber = objContact.TelephoneNumber;
			Title = objContact.Title;

			Image = objContact.Image;
			Data = objContact.Data;
			RecordID = objContact.RecordID;


			BackColor = objContact.BackColor;
			BackColorTo = objContact.BackColorTo;
			ForeColor = objContact.ForeColor;
		}

		/// <summary>
		/// Fields start at their SetDefaults values and change only for nodes with a matching name.
		/// CreateEntryID is not called, so a list without an ENTRYID node leaves EntryID empty.
		/// </summary>
		public zalvevikContactItem( XmlNodeList xmlNodes)	
		{
			int			i;
			int			nNodesCount;
			XmlNode		xmlNode = null;
			string		txtNodeName;
			string		txtNodeValue;
			
			// Set all the defaults
			SetDefaults();

			// Read each node
			nNodesCount = xmlNodes.Count; 

			// Each node is tested against every name rather than through else-if. Unknown names
			// are ignored, and if a name repeats, the later node wins.
			for ( i = 0; i < nNodesCount; i++ ) 
			{ 
				xmlNode = xmlNodes[i]; 

				// ToUpperInvariant makes "Email", "EMAIL" and "email" all match the same branch, in any
				// culture.
				txtNodeName = xmlNode.Name.ToUpperInvariant();
				// InnerText joins the text of any nested elements, so a field element is expected
				// to hold plain text only.
				txtNodeValue = xmlNode.InnerText; 
				
				if ( txtNodeName == "ADDRESS" )
					Address = txtNodeValue;
	
				// StringToColor accepts "A,R,G,B", "R,G,B" or a colour name. These are the forms
				// ColorToString writes.
				if ( txtNodeName == "BACKCOLOR" )
					BackColor = Zalvevik.Conversion.zalvevikConvert.StringToColor ( txtNodeValue );

				if ( txtNodeName == "BACKCOLORTO" )
					BackColorTo = Zalvevik.Conversion.zalvevikConvert.StringToColor ( txtNodeValue );

				if ( txtNodeName == "BODY" )
					Body = txtNodeValue;

				if ( txtNodeName == "CARGO" )
					Cargo = txtNodeValue;

				if ( txtNodeName == "CITY" )
					City = txtNodeValue;

				if ( txtNodeName == "COMPANYNAME" )
					CompanyName = txtNodeValue;

				if ( txtNodeName == "COUNTRY" )
					Country = txtNodeValue;

				// Convert.ToInt32 throws FormatException on empty or non-numeric text, which ends
				// this constructor. The same holds for IMAGE and RECORDID.
				if ( txtNodeName == "DATA" )
					Data = Convert.ToInt32 ( txtNodeValue );

				if ( txtNodeName == "EMAIL" )
					Email = txtNodeValue;

				if ( txtNodeName == "ENTRYID" )
					EntryID = txtNodeValue;

				if ( txtNodeName == "FAXNUMBER" )
					FaxNumber = txtNodeValue;

				if ( txtNodeName == "FIRSTNAME" )
					FirstName = txtNodeValue;

				if ( txtNodeName == "FORECOLOR" )
					ForeColor = Zalvevik.Conversion.zalvevikConvert.StringToColor ( txtNodeValue );

				if ( txtNodeName == "IMAGE" )
					Image = Convert.ToInt32 ( txtNodeValue );
				
				if ( txtNodeName == "LASTNAME" )
					LastName = txtNodeValue;

				if ( txtNodeName == "POSTALCODE" )
					PostalCode = txtNodeValue;

				if ( txtNodeName == "RECORDID" )
					RecordID = Convert.ToInt32 ( txtNodeValue );
				
				if ( txtNodeName == "STATE" )
					State = txtNodeValue;

				if ( txtNodeName == "SUBJECT" )
					Subject = txtNodeValue;
				
				if ( txtNodeName == "TELEPHONENUMBER" )
					TelephoneNumber = txtNodeValue;
				
				if ( txtNodeName == "TITLE" )
					Title = txtNodeValue;
				
			}
		}
		#endregion

		#region Public Methods
		/// <summary>
		/// Writes the fields directly, so no PropertyChanged is raised even when called on an item
		/// that has handlers. Strings become empty rather than null, so the Length checks in Label
		/// and XMLString work on a fresh item.
		/// </summary>
		[Browsable(false), Localizable(true), EditorBrowsable(EditorBrowsableState.Never), Bindable (false), DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
		public void SetDefaults()
		{
			m_strTitle = "";
			m_strEntryID = "";
			m_strEmail = "";
			m_strAddress = "";
			m_strBody = "";
			m_strCargo = "";
			m_strCity = "";
			m_strCompanyName = "";
			m_strCountry = "";
			m_strFaxNumber = "";
			m_strFirstName = "";
			m_strLastName = "";
			m_strPostalCode = "";
			m_strState = "";
			m_strSubject = "";
			m_strTelephoneNumber = "";
			
			m_nImage = -1;
			m_nData = 0;
			m_nRecordID = 0;

			m_clrBackColor = Color.Empty ;
			m_clrBackColorTo = Color.Empty ;
			m_clrForeColor = Color.Empty ;
		}

		/// <summary>
		/// One generator for every entry ID, so items made in the same instant get different IDs.
		/// </summary>
		private static Random m_rndEntryID = new Random();

		/// <summary>
		/// Random.Next(min, max) excludes max, so each letter is 'A' to 'Y'. The middle number is 0
		/// to 31999, unpadded. For example, letters K, Q, D, number 417, letter M, second 5 and
		/// millisecond 23 give "KQD417M523". The length varies with the digit counts.
		/// </summary>
		[Browsable(false), Localizable(true), EditorBrowsable(EditorBrowsableState.Never), Bindable (false), DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
		public void CreateEntryID()
		{
			// Only the second and millisecond of this local time are used; the date and hour play
			// no part in the ID.
			DateTime oEntryDate = DateTime.Now;
			Random oRand = m_rndEntryID;
						
			string strClientID = string.Empty;
			strClientID += (char) oRand.Next ( 'A', 'Z' );
			strClientID += (char) oRand.Next ( 'A', 'Z' );;
			strClientID += (char) oRand.Next ( 'A', 'Z' );;
			strClientID += oRand.Next ( 32000 ).ToString ();;
			strClientID += (char) oRand.Next ( 'A', 'Z' );;
			// Second and millisecond are appended as separate unpadded numbers, not as one
			// formatted value.
			strClientID += oEntryDate.Second.ToString() + oEntryDate.Millisecond.ToString();

			// Written to the field, not through EntryID, so regenerating an ID raises no event.
			m_strEntryID = strClientID;
			
			return;
		}
		/// <summary>
		/// Virtual so a subclass can react to changes before or instead of the event; every setter
		/// routes its notification through here.
		/// </summary>
		public virtual void OnPropertyChanged( Property prop )
		{
			if( null != PropertyChanged )
				PropertyChanged( this, prop );
		}

		#endregion

		#region  Public Attributes

		[Category("Contacts"), DefaultValue(""), Description("Determines the E-mail address for the contact.")]
		public string Email
		{
			get 
			{ 
				return m_strEmail; 
			}
			set
			{
				// String inequality compares the text, so assigning equal text from a different
				// string instance raises nothing.
				if ( m_strEmail != value )
				{
					m_strEmail = value; 
					OnPropertyChanged( Property.Email );
				}
			}
		}
		[Category("Contacts"), DefaultValue(""), Description("Determines the Entry ID for the contact.")]
		public string EntryID
		{
			get 
			{ 
				return m_strEntryID; 
			}
			set
			{
				if ( m_strEntryID != value )
				{
					m_strEntryID = value; 
					OnPropertyChanged( Property.EntryID );
				}
			}
		}
		[Category("Contacts"), DefaultValue(""), Description("Determines the Entry ID for the task.")]
		public string Title
		{
			get 
			{ 
				return m_strTitle; 
			}
			set
			{
				if ( m_strTitle != value )
				{
					m_strTitle = value; 
					OnPropertyChanged( Property.Title );
				}
			}
		}
		[Category("Contacts"), DefaultValue(""), Description("Determines the body for the contact.")]
		public string Body
		{
			get 
			{ 
				return m_strBody; 
			}
			set
			{
				if ( m_strBody != value )
				{
					m_strBody = value; 
					OnPropertyChanged( Property.Body );
				}
			}
		}
		[Category("Contacts"), DefaultValue(""), Description("Determines the subject for the contact.")]
		public string Subject
		{
			get 
			{ 
				return m_strSubject; 
			}
			set
			{
				if ( m_strSubject != value )
				{
					m_strSubject = value; 
					OnPropertyChanged( Property.Subject );
				}
			}
		}
		[Category("Contacts"), DefaultValue(""), Description("Determines the telephone number for the contact.")]
		public string TelephoneNumber
		{
			get 
			{ 
				return m_strTelephoneNumber; 
			}
			set
			{
				if ( m_strTelephoneNumber != value )
				{
					m_strTelephoneNumber = value; 
					OnPropertyChanged( Property.TelephoneNumber );
				}
			}
		}
		[Category("Contacts"), DefaultValue(""), Description("Determines the company name for the contact.")]
		public string CompanyName
		{
			get 
			{ 
				return m_strCompanyName; 
			}
			set
			{
				if ( m_strCompanyName != value )
				{
					m_strCompanyName = value; 
					OnPropertyChanged( Property.CompanyName );
				}
			}
		}
		[Category("Contacts"), DefaultValue(""), Description("Determines the first name for the contact.")]
		public string FirstName
		{
			get 
			{ 
				return m_strFirstName; 
			}
			set
			{
				if ( m_strFirstName != value )
				{
					m_strFirstName = value; 
					OnPropertyChanged( Property.FirstName );
				}
			}
		}
		[Category("Contacts"), DefaultValue(""), Description("Determines the last name for the contact.")]
		public string LastName
		{
			get 
			{ 
				return m_strLastName; 
			}
			set
			{
				if ( m_strLastName != value )
				{
					m_strLastName = value; 
					OnPropertyChanged( Property.LastName );
				}
			}
		}
		[Category("Contacts"), DefaultValue(""), Description("Determines the mailing address for the contact.")]
		public string Address
		{
			get 
			{ 
				return m_strAddress; 
			}
			set
			{
				if ( m_strAddress != value )
				{
					m_strAddress = value; 
					OnPropertyChanged( Property.Address );
				}
			}
		}
		[Category("Contacts"), Description("Determines the city for the contact.")]
		public string City
		{
			get 
			{ 
				return m_strCity; 
			}
			set
			{
				if ( m_strCity != value )
				{
					m_strCity = value; 
					OnPropertyChanged( Property.City );
				}
			}
		}
		[Category("Contacts"), DefaultValue(""), Description("Determines the state or province for the contact.")]
		public string State
		{
			get 
			{ 
				return m_strState; 
			}
			set
			{
				if ( m_strState != value )
				{
					m_strState = value; 
					OnPropertyChanged( Property.State );
				}
			}
		}
		[Category("Contacts"), DefaultValue(""), Description("Determines the postal code for the contact.")]
		public string PostalCode
		{
			get 
			{ 
				return m_strPostalCode; 
			}
			set
			{
				if ( m_strPostalCode != value )
				{
					m_strPostalCode = value; 
					OnPropertyChanged( Property.PostalCode );
				}
			}
		}
		[Category("Contacts"), DefaultValue(""), Description("Determines the country name for the contact.")]
		public string Country
		{
			get 
			{ 
				return m_strCountry; 
			}
			set
			{
				if ( m_strCountry != value )
				{
					m_strCountry = value; 
					OnPropertyChanged( Property.Country );
				}
			}
		}

		[Category("Contacts"), DefaultValue(""), Description("Determines the fax number for the contact.")]
		public string FaxNumber
		{
			get 
			{ 
				return m_strFaxNumber; 
			}
			set
			{
				if ( m_strFaxNumber != value )
				{
					m_strFaxNumber = value; 
					OnPropertyChanged( Property.FaxNumber );
				}
			}
		}

		[Category("Contacts"), DefaultValue(-1), Description("Image index for an image associated with the contact.")]
		public int Image
		{
			// -1 is the default here and in SetDefaults; any other value, including other
			// negatives, is written to XML.
			get 
			{ 
				return m_nImage; 
			}
			set
			{
				if ( m_nImage != value )
				{
					m_nImage = value; 
					OnPropertyChanged( Property.Image );
				}
			}
		}

		[Category("Contacts"), DefaultValue(""), Description("Determines the generic text data for the contact.")]
		public string Cargo
		{
			get 
			{ 
				return m_strCargo; 
			}
			set
			{
				if ( m_strCargo != value )
				{
					m_strCargo = value; 
					OnPropertyChanged( Property.Cargo );
				}
			}
		}
		[Category("Contacts"), DefaultValue(0), Description("Determines the generic numeric data for the contact.")]
		public int Data
		{
			get 
			{ 
				return m_nData; 
			}
			set
			{
				if ( m_nData != value )
				{
					m_nData = value; 
					OnPropertyChanged( Property.Data );
				}
			}
		}
		[Category("Contacts"), DefaultValue(0), Description("Determines the record ID for the contact.")]
		public int RecordID
		{
			get 
			{ 
				return m_nRecordID; 
			}
			set
			{
				if ( m_nRecordID != value )
				{
					m_nRecordID = value; 
					OnPropertyChanged( Property.RecordID );
				}
			}
		}
		[Category("Contacts"), DefaultValue(typeof(Color), "Empty"), Description("Determines the background color of the contact.")]
		public Color BackColor
		{
			get 
			{ 
				return m_clrBackColor; 
			}
			set
			{
				// Color equality also compares how the colour was made, so a named colour and
				// FromArgb with the same channels count as different and raise the event.
				if ( m_clrBackColor != value )
				{
					m_clrBackColor = value; 
					OnPropertyChanged( Property.BackColor );
				}
			}
		}
		[Category("Contacts"), DefaultValue(typeof(Color), "Empty"), Description("Determines the secondary background color of the contact.")]
		public Color BackColorTo
		{
			get 
			{ 
				return m_clrBackColorTo; 
			}
			set
			{
				if ( m_clrBackColorTo != value )
				{
					m_clrBackColorTo = value; 
					OnPropertyChanged( Property.BackColorTo );
				}
			}
		}
		[Category("Contacts"), DefaultValue(typeof(Color), "Empty"), Description("Determines the foreground color of the contact.")]
		public Color ForeColor
		{
			get 
			{ 
				return m_clrForeColor; 
			}
			set
			{
				if ( m_clrForeColor != value )
				{
					m_clrForeColor = value; 
					OnPropertyChanged( Property.ForeColor );
				}
			}
		}
		[Category("Contacts"), Description("Returns the label for contact."), Browsable(false), Localizable(true), EditorBrowsable(EditorBrowsableState.Never), Bindable (false), DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
		public string Label()
		{
			string strLabel = "";

			// A title wins even when name fields are set, so setting Title hides the names in the
			// label.
			if ( Title.Length > 0 )
				strLabel = Title;
			else if ( ( LastName.Length > 0 ) || ( FirstName.Length > 0 ) )
			{
				if ( FirstName.Length > 0 )
				{
					strLabel = FirstName;
					if ( LastName.Length > 0 )
						strLabel += " " + LastName;
				}
				else
					strLabel = LastName;
			}
			else if ( CompanyName.Length > 0 )
				strLabel = CompanyName;

			return strLabel;
		}

		[Category("XML"), Description("Determines the XML based description of the class."), Browsable(false), Localizable(true), Bindable (false), DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
		public string XMLString
		{
			// Writes a CONTACT element with one child per non-default field, in the same
			// alphabetical order the XML constructor checks. Element names match that
			// constructor's names once upper-cased, so the output can be read back by passing the
			// CONTACT element's child nodes to it. Field text is escaped with
			// SecurityElement.Escape, so markup characters stay inside their element.
			get 
			{ 
				// Built by plain string concatenation, one element per line ending in CR LF.
				string txtXML = "";
				
				txtXML += "<CONTACT>\r\n";
				
				if ( Address.Length > 0 )
					txtXML += "<Address>" + SecurityElement.Escape(Address) + "</Address>\r\n";
				
				// Colours pass through ColorToString, not Escape: its output is a colour name or
				// comma-separated numbers.
				if ( BackColor != Color.Empty )
					txtXML += "<BackColor>" + Zalvevik.Conversion.zalvevikConvert.ColorToString ( BackColor ) + "</BackColor>\r\n";

				if ( BackColorTo != Color.Empty )
					txtXML += "<BackColorTo>" + Zalvevik.Conversion.zalvevikConvert.ColorToString ( BackColorTo ) + "</BackColorTo>\r\n";

				if ( Body.Length > 0 )
					txtXML += "<Body>" + SecurityElement.Escape(Body) + "</Body>\r\n";

				if ( Cargo.Length > 0 )
					txtXML += "<Cargo>" + SecurityElement.Escape(Cargo) + "</Cargo>\r\n";

				if ( City.Length > 0 )
					txtXML += "<City>" + SecurityElement.Escape(City) + "</City>\r\n";
				
				if ( CompanyName.Length > 0 )
					txtXML += "<CompanyName>" + SecurityElement.Escape(CompanyName) + "</CompanyName>\r\n";

				if ( Country.Length > 0 )
					txtXML += "<Country>" + SecurityElement.Escape(Country) + "</Country>\r\n";

				// Numbers are written with the current culture's ToString, and the XML constructor
				// reads them back with Convert.ToInt32.
				if ( Data != 0 )
					txtXML += "<Data>" + Data.ToString() + "</Data>\r\n";
				
				// Element order does not affect reading back, since the XML constructor tests
				// every node against every name.
				if ( EntryID.Length > 0 )
					txtXML += "<EntryID>" + SecurityElement.Escape(EntryID) + "</EntryID>\r\n";

				if ( Email.Length > 0 )
					txtXML += "<Email>" + SecurityElement.Escape(Email) + "</Email>\r\n";

				if ( FaxNumber.Length > 0 )
					txtXML += "<FaxNumber>" + SecurityElement.Escape(FaxNumber) + "</FaxNumber>\r\n";
				
				if ( FirstName.Length > 0 )
					txtXML += "<FirstName>" + SecurityElement.Escape(FirstName) + "</FirstName>\r\n";

				if ( ForeColor != Color.Empty )
					txtXML += "<ForeColor>" + Zalvevik.Conversion.zalvevikConvert.ColorToString ( ForeColor ) + "</ForeColor>\r\n";

				// Only -1 is skipped, so an Image of 0 is written and survives a round trip.
				if ( Image != -1 )
					txtXML += "<Image>" + Image.ToString () + "</Image>\r\n";

				if ( LastName.Length > 0 )
					txtXML += "<LastName>" + SecurityElement.Escape(LastName) + "</LastName>\r\n";
				
				if ( PostalCode.Length > 0 )
					txtXML += "<PostalCode>" + SecurityElement.Escape(PostalCode) + "</PostalCode>\r\n";

				if ( RecordID != 0 )
					txtXML += "<RecordID>" + RecordID.ToString () + "</RecordID>\r\n";
				
				if ( State.Length > 0 )
					txtXML += "<State>" + SecurityElement.Escape(State) + "</State>\r\n";

				if ( Subject.Length > 0 )
					txtXML += "<Subject>" + SecurityElement.Escape(Subject) + "</Subject>\r\n";

				if ( TelephoneNumber.Length > 0 )
					txtXML += "<TelephoneNumber>" + SecurityElement.Escape(TelephoneNumber) + "</TelephoneNumber>\r\n";

				if ( Title.Length > 0 )
					txtXML += "<Title>" + SecurityElement.Escape(Title) + "</Title>\r\n";
				
				// The result is a fragment with no XML declaration; a caller wanting a document
				// must add one.
				txtXML += "</CONTACT>\r\n";

				return txtXML; 
			}
			set
			{
			}
		}

		#endregion
	}


  ///<summary>
  ///ContactItemConverter is a sub class of TypeConverter and overrides
  ///the CanConvertTo and ConvertTo methods since we need to convert from the 
  ///contact item to InstanceDescriptor for design time properties generation.
  ///</summary>
  [Browsable (false)]
	public class ContactItemConverter : TypeConverter 
  {
    ///<summary>
    ///This member overrides TypeConverter.CanConvertTo.
    ///</summary>
    public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType) 
    {
      // Returning true makes the designer ask ConvertTo for an InstanceDescriptor when it
      // serialises an item into code.
      if (destinationType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor)) 
      {
        return true;
      }
      return base.CanConvertTo(context, destinationType);
    }

    ///<summary>
    ///This member overrides TypeConverter.ConvertTo.
    ///</summary>
    public override object ConvertTo(ITypeDescriptorContext context, 
      System.Globalization.CultureInfo culture, object value, Type destinationType) 
    {
      // Both conditions must hold; any other value or target type goes straight to the base
      // converter.
      if ( (destinationType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor)) &&
        (value is zalvevikContactItem) )
      {
        // We'll convert to the InstanceDescriptor object here 
        zalvevikContactItem contact = (zalvevikContactItem) value;

        // This is the type of the class that contains the constructor that we'll use.
        System.Type objClass = typeof(zalvevikContactItem);

        // Get the default Constructor.
        // Since we won't pass any parameters to the Constructor we create a parameters array of type System.Type
        // containing no elements.
        System.Type[] arrTypes = new System.Type[]{};
        // An empty type array selects the public parameterless constructor. It exists here, so the
        // descriptor is built.
        System.Reflection.ConstructorInfo objDefaultConstructor = objClass.GetConstructor(arrTypes);

        // With no such constructor the request falls through to the base converter.
        if (objDefaultConstructor != null) 
        {
          // We've found the default Constructor so we'll  
          // create an instance of the InstanceDescriptor by passing the default constructor's
          // meta data (System.Reflection.MemberInfo) and no arguments.
          return new System.ComponentModel.Design.Serialization.InstanceDescriptor(objDefaultConstructor, null, false);
        }
      }

      // The base TypeConverter handles conversion to string and throws NotSupportedException for
      // other targets it cannot handle.
      return base.ConvertTo(context, culture, value, destinationType);
    }
  }
  
}
