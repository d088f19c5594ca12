using System;
using System.Drawing;
using System.Security;
using System.Xml;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using Zalvevik.Conversion;

namespace Zalvevik.PIM
{
	/// <summary>
	/// Déclaration de la classe contenant les propriétés de tâche
	/// </summary>
	[
	TypeConverter(typeof(TaskItemConverter)),
	DefaultEvent("PropertyChanged"),
	DefaultProperty("Subject"),
	Description("Task Item Description"),
	DesignTimeVisible(false),
	ToolboxItem(false)
	]
	public class zalvevikTaskItem
	{
		#region Variables

		/// <summary>
		/// Date de fin de la tâche
		/// </summary>
		private DateTime m_dtDueDate;

		/// <summary>
		/// Date de démarrage de la tâche
		/// </summary>
		private DateTime m_dtStartDate;
	
		
		/// <summary>
		/// Statut de la tâche
		/// </summary>
		private enumStatus m_enumStatus;
	
		/// <summary>
		/// Image associée
		/// </summary>
		private int m_nImage;
		
		/// <summary>
		/// Pourcentage terminé
		/// </summary>
		private int m_nPercentComplete;

		/// <summary>
		/// Information numérique libre
		/// </summary>
		private int m_nData;

		/// <summary>
		/// Id de l'enregistrement
		/// </summary>
		private int m_nRecordID;

		/// <summary>
		/// Indique que la tache est terminée
		/// </summary>
		private bool m_bComplete;

		/// <summary>
		/// Texte complet de la tache
		/// </summary>
		private string m_strBody;
		
		/// <summary>
		/// Propriétaire de la tache
		/// </summary>
		private string m_strOwner;

		/// <summary>
		/// Sujet de la tache
		/// </summary>
		private string m_strSubject;

		/// <summary>
		/// Identificateur de la tache
		/// </summary>
		private string m_strEntryID;

		/// <summary>
		/// Categories associées à la tache
		/// </summary>
		private string m_strCategories;

		/// <summary>
		/// Information textuelle libre (Cargo)
		/// </summary>
		private string m_strCargo;

		/// <summary>
		/// Déclaration de la couleur de fond principale
		/// </summary>
		private Color m_clrBackColor;

		/// <summary>
		/// Déclaration de la couleur de fond secondaire
		/// </summary>
		private Color m_clrBackColorTo;

		/// <summary>
		/// Déclaration de la couleur de police
		/// </summary>
		private Color m_clrForeColor;

		#endregion Variables

		#region EventHandler

		/// <summary>
		/// Déclaration de l'évenement de changement de propriété
		/// </summary>
		public event PropChangeHandler PropertyChanged;
	
		/// <summary>
		/// Déclaration de la fonction de réception d'évenement
		/// </summary>
		public delegate void PropChangeHandler(zalvevikTaskItem item, Property prop);
	
		/// <summary>
		/// Déclaration de la fonction de réception d'évenement (OnPropertyChanged)
		/// </summary>
		public virtual void OnPropertyChanged(Property prop)
		{
			// The handler list is checked for null because raising an event that has no
			// subscribers would throw.
			if (PropertyChanged != null)
			{
				PropertyChanged(this, prop);
			}
		}
		#endregion EventHandler
		
		#region Constructeur
		
		/// <summary>
		/// Constructeur standard
		/// </summary>
		public zalvevikTaskItem() 
		{	
			// Defaults come first so that a new entry ID is not wiped by SetDefaults clearing
			// m_strEntryID.
			SetDefaults() ;
			CreateEntryID();
		}

		/// <summary>
		/// Constructeur à un paramètre
		/// </summary>
		public zalvevikTaskItem(string strSubject) 
		{	
			SetDefaults();
			CreateEntryID();
			m_strSubject = strSubject;
		}	
	
		/// <summary>
		/// Constructeur à deux paramètres
		/// </summary>
		public zalvevikTaskItem(string strSubject, string strEntryID) 
		{	
			// No ID is generated here because the caller supplies one, for example when an
			// existing task is being rebuilt.
			SetDefaults();
			m_strSubject = strSubject;
			m_strEntryID = strEntryID;
		}	
	
		/// <summary>
		/// Constructeur de copie
		/// </summary>
		public zalvevikTaskItem(zalvevikTaskItem objTask)
		{
			// Fields are copied directly, so the copy raises no PropertyChanged and takes none of
			// the source's event subscribers.
			m_strSubject = objTask.Subject;
			m_strOwner = objTask.Owner;
			m_strEntryID = objTask.EntryID;
			m_strBody = objTask.Body;
			m_strCategories = objTask.Categories;
			m_strCargo = objTask.Cargo;
			m_enumStatus  = objTask.Status;
			m_bComplete  = objTask.Complete;
			m_dtStartDate = objTask.StartDate;
			m_dtDueDate = objTask.DueDate;
			m_nImage = objTask.Image;
			m_nPercentComplete = objTask.PercentComplete;
			m_nRecordID = objTask.RecordID;
			m_nData = objTask.Data;
			m_clrBackColor = objTask.BackColor;
			m_clrBackColorTo = objTask.BackColorTo;
			m_clrForeColor = objTask.ForeColor;
		}

		/// <summary>
		/// Constructeur à partir de noeuds XML
		/// </summary>
		public zalvevikTaskItem(XmlNodeList xmlNodes)
		{
			int nCount, nAct;
			string strTag, strContent;
			XmlNode node = null;

			// Defaults cover any tag that is missing from the list, and no entry ID is generated,
			// so an item read without ENTRYID keeps an empty ID.
			SetDefaults();
			nCount = xmlNodes.Count;

			for (nAct =0; nAct <nCount; nAct++)
			{
				node = xmlNodes[nAct];
				// Tag names are compared in upper case, so "BackColor" and "BACKCOLOR" both match.
				// Tags that match nothing are ignored.
				strTag = node.Name.ToUpperInvariant();
				strContent = node.InnerText;
				// Values go through the public setters, so each tag read raises PropertyChanged
				// for any handler already attached.
				if (strTag =="BACKCOLOR") BackColor = zalvevikConvert.StringToColor(strContent);
				if (strTag =="BACKCOLORTO") BackColorTo = zalvevikConvert.StringToColor(strContent);
				if (strTag =="BODY") Body = strContent;
				if (strTag =="CARGO") Cargo = strContent;
				if (strTag =="CATEGORIES") Categories = strContent;
				// The Convert calls throw on text they cannot parse. For PERCENTCOMPLETE they also
				// throw on values outside the Int16 range.
				if (strTag =="COMPLETE") Complete = Convert.ToBoolean(strContent);
				if (strTag =="DATA") Data = Convert.ToInt32(strContent);
				// Dates are read from the node's child elements rather than its inner text,
				// matching the nested form written by DateToXML.
				if (strTag =="DUEDATE") DueDate = zalvevikConvert.XMLToDate(node.ChildNodes);
				if (strTag =="ENTRYID") EntryID = strContent;
				if (strTag =="FORECOLOR") ForeColor = zalvevikConvert.StringToColor(strContent);
				if (strTag =="IMAGE") Image = Convert.ToInt32(strContent);
				if (strTag =="OWNER") Owner = strContent;
				if (strTag =="PERCENTCOMPLETE") PercentComplete = Convert.ToInt16(strContent);
				if (strTag =="RECORDID") RecordID = Convert.ToInt32(strContent);
				if (strTag =="STARTDATE") StartDate = zalvevikConvert.XMLToDate(node.ChildNodes);
				if (strTag =="STATUS") 
				{
					// Any status text not listed here, including an empty one, becomes Waiting.
					if (strContent == "Complete")   Status = enumStatus.Complete ;
					else if (strContent == "Deferred")   Status = enumStatus.Deferred;
					else if (strContent == "InProgress")   Status = enumStatus.InProgress;
					else if (strContent == "NotStarted")   Status = enumStatus.NotStarted;
					else Status = enumStatus.Waiting;
				}
				if (strTag =="SUBJECT") Subject = strContent;
			}
		}
		#endregion Constructeur

		#region Définition des méthodes
		/// <summary>
		/// Initialisation des valeurs par défaut
		/// </summary>
		[
		EditorBrowsable(EditorBrowsableState.Never), 
		Localizable(true), 
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), 
		Browsable(false),
		Bindable(false)
		]
		public void SetDefaults() 
		{
			m_nPercentComplete= 0;
			// -1 means no image. XMLString leaves Image out when it has this value.
			m_nImage = -1;
			m_nData = 0;
			m_nRecordID = 0;
			m_bComplete = false;
			m_enumStatus = enumStatus.NotStarted;
			m_strSubject ="";
			m_strOwner ="";
			m_strEntryID ="";
			m_strBody ="";
			m_strCategories ="";
			m_strCargo ="";
			m_clrBackColor =Color.Empty;
			m_clrBackColorTo=Color.Empty;
			m_clrForeColor=Color.Empty;
		}

		/// <summary>
		/// One generator for every entry ID, so items made in the same instant get different IDs.
		/// </summary>
		private static Random m_rndEntryID = new Random();

		/// <summary>
		/// Création aléatoire d'un identificateur de tâche
		/// </summary>
		[
		EditorBrowsable(EditorBrowsableState.Never), 
		Localizable(true), 
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), 
		Browsable(false),
		Bindable(false)
		]
		public void CreateEntryID()
		{
			// The ID has three letters, a number from 0 to 31999, one more letter, then the
			// current second and millisecond joined without padding. Random.Next's upper bound is
			// exclusive, so each letter falls between 'A' and 'Y'.
			DateTime dtNow = DateTime.Now;
			Random r = m_rndEntryID;
			string strID = string.Empty;
			strID += (char) r.Next (65, 90);
			strID += (char) r.Next (65, 90);
			strID += (char) r.Next (65, 90);
			// For example, "KQB" + "1742" + "M" + "5" + "37" gives "KQB1742M537" when the second
			// is 5 and the millisecond is 37.
			strID += r.Next (32000).ToString();
			strID += (char) r.Next (65,90);
			strID += dtNow.Second.ToString() + dtNow.Millisecond.ToString();
			m_strEntryID = strID;
		}

		#endregion Définition des méthodes

		#region Propriétés

		/// <summary>
		/// Propriété de couleur de fond principale
		/// </summary>
		[
		Category("Tasks"),
		DefaultValue(typeof(Color), "Empty"), 
		Description("Determines the background color of the task.")
		]
		public Color BackColor
		{
			get{ return m_clrBackColor;}
			set
			{
				// An event is raised only when the value actually changes. This pattern applies to
				// every property setter below.
				if (m_clrBackColor != value)
				{
					m_clrBackColor = value;
					OnPropertyChanged(Property.BackColor);
				}	
			}
		}

		/// <summary>
		/// Propriété de couleur de fond secondaire
		/// </summary>
		[
		Category("Tasks"),
		DefaultValue(typeof(Color), "Empty"), 
		Description("Determines the secondary background color of the task.")
		]
		public Color BackColorTo
		{
			get{ return m_clrBackColorTo;}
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
		/// Propriété du texte complet
		/// </summary>
		[
		Category("Tasks"),
		DefaultValue(""), 
		Description("Determines the body for the task.")
		]
		public string Body
		{
			get{ return m_strBody;}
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
		/// Propriété d'information textuelle libre (Cargo)
		/// </summary>
		[
		Category("Tasks"),
		DefaultValue(""), 
		Description("Determines the generic text data for the task.")
		]
		public string Cargo
		{
			get{ return m_strCargo;}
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
		/// Propriété de catégories liées à la tache
		/// </summary>
		[
		Category("Tasks"),
		DefaultValue(""), 
		Description("Determines the categories for the task.")
		]
		public string Categories
		{
			get{ return m_strCategories;}
			set
			{
				if (m_strCategories != value)
				{
					m_strCategories = value;
					OnPropertyChanged(Property.Categories);
				}	
			}

		}

		/// <summary>
		/// Propriété de couleur de police
		/// </summary>
		[
		Category("Tasks"),
		DefaultValue(typeof(Color), "Empty"), 
		Description("Determines the foreground color of the task.")
		]
		public Color ForeColor
		{
			get{ return m_clrForeColor;}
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
		/// Propriété d'état de réalisation
		/// </summary>
		[
		Category("Tasks"),
		DefaultValue(false), 
		Description("Determines whether the task has been completed.")
		]
		public bool Complete
		{
			get{ return m_bComplete;}
			set
			{
				if (m_bComplete != value)
				{
					m_bComplete = value;
					OnPropertyChanged(Property.Complete);
				}	
			}
		}

		/// <summary>
		/// Propriété d'information numérique libre
		/// </summary>
		[
		Category("Tasks"),
		DefaultValue(0), 
		Description("Determines the generic numeric data for the task.")
		]
		public int Data
		{
			get{ return m_nData;}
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
		/// Propriété de date de fin
		/// </summary>
		[
		Category("Tasks"),
		Description("Determines the due date for the task.")
		]
		public DateTime DueDate
		{
			get{ return m_dtDueDate;}
			set
			{
				if (m_dtDueDate != value)
				{
					m_dtDueDate= value;
					OnPropertyChanged(Property.DueDate);
				}	
			}
		}

		/// <summary>
		/// Propriété d'identificateur
		/// </summary>
		[
		Category("Tasks"),
		DefaultValue(""), 
		Description("Determines the Entry ID for the task.")
		]
		public string EntryID
		{
			get{ return m_strEntryID;}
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
		/// Propriété d'image associée
		/// </summary>
		[
		Category("Tasks"),
		DefaultValue(-1), 
		Description("Image index for an image associated with the contact.")
		]
		public int Image
		{
			get{ return m_nImage;}
			set
			{
				if (m_nImage != value)
				{
					m_nImage = value;
					OnPropertyChanged(Property.Image);
				}	
			}
		}

		/// <summary>
		/// Propriété de propriétaire
		/// </summary>
		[
		Category("Tasks"),
		DefaultValue(""), 
		Description("Determines the owner for the task.")
		]
		public string Owner
		{
			get{ return m_strOwner;}
			set
			{
				if (m_strOwner != value)
				{
					m_strOwner = value;
					OnPropertyChanged(Property.Owner);
				}	
			}
		}

		/// <summary>
		/// Propriété de pourcentage complet
		/// </summary>
		[
		Category("Tasks"),
		DefaultValue(0), 
		Description("Determines the percantage complete for the task.")
		]
		public int PercentComplete
		{
			get{ return m_nPercentComplete;}
			set
			{
				if (m_nPercentComplete != value)
				{
					m_nPercentComplete = value;
					OnPropertyChanged(Property.PercentComplete);
				}	
			}
		}
	
		/// <summary>
		/// Propriété d'id de l'enregistrement
		/// </summary>
		[
		Category("Tasks"),
		DefaultValue(0), 
		Description("Determines the record ID for the task.")
		]
		public int RecordID
		{
			get{ return m_nRecordID;}
			set
			{
				if (m_nRecordID != value)
				{
					m_nRecordID = value;
					OnPropertyChanged(Property.RecordID);
				}	
			}
		}
	
		/// <summary>
		/// Propriété de date de début
		/// </summary>
		[
		Category("Tasks"),	
		Description("Determines the start date for the task.")
		]
		public DateTime StartDate
		{
			get{ return m_dtStartDate;}
			set
			{
				if (m_dtStartDate != value)
				{
					m_dtStartDate= value;
					OnPropertyChanged(Property.StartDate);
				}	
			}
		}

		/// <summary>
		/// Property for Status
		/// </summary>
		[
		Category("Tasks"),
		DefaultValue(enumStatus.NotStarted), 
		Description("Determines the status for the task.")
		]
		public enumStatus Status
		{
			get{ return m_enumStatus;}
			set
			{
				if (m_enumStatus != value)
				{
					m_enumStatus= value;
					OnPropertyChanged(Property.Status);
				}	
			}
		}
	
		/// <summary>
		/// Propriété de sujet
		/// </summary>
		[
		Category("Tasks"),
		DefaultValue(""), 
		Description("Determines the subject for the task.")
		]
		public string Subject
		{
			get{ return m_strSubject;}
			set
			{
				if (m_strSubject != value)
				{
					m_strSubject= value;
					OnPropertyChanged(Property.Subject);
				}	
			}
		}

		/// <summary>
		/// Propriété chaine de définition XML
		/// </summary>
		[
		Category("XML"),	
		Localizable(true), 
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), 
		Description("Determines the XML based description of the class."),
		Browsable(false),
		Bindable(false)
		]
		public string XMLString
		{
			get
			{
				string strXML ="";
				
				// Each element is written only when its value differs from the default that
				// SetDefaults or the constructor would restore, so reading the XML back gives the
				// same item.
				strXML += @"<TASK>" + "\r\n";
				// Text values are escaped with SecurityElement.Escape, so markup characters stay
				// inside their element.
				if (BackColor!= Color.Empty) strXML += @"<BackColor>"+ zalvevikConvert.ColorToString(BackColor) +@"</BackColor>" + "\r\n";
				if (BackColorTo!= Color.Empty) strXML += @"<BackColorTo>"+ zalvevikConvert.ColorToString(BackColorTo) +@"</BackColorTo>" + "\r\n";				
				if (Body.Length > 0) strXML += @"<Body>"+ SecurityElement.Escape(Body) +@"</Body>" + "\r\n";
				if (Cargo.Length > 0) strXML += @"<Cargo>"+ SecurityElement.Escape(Cargo) +@"</Cargo>" + "\r\n";
				if (Categories.Length > 0) strXML += @"<Categories>"+ SecurityElement.Escape(Categories) +@"</Categories>" + "\r\n";
				if (Complete) strXML += @"<Complete>"+ Complete.ToString() +@"</Complete>" + "\r\n";
				if (Data!=0) strXML += @"<Data>"+ Data.ToString() +@"</Data>" + "\r\n";
				// An unset DateTime has year 1, so the year test skips dates that were never
				// assigned. For example, default(DateTime) is not written, while 2 March 2024 is.
				if (DueDate.Year >10) strXML += @"<DueDate>"+ zalvevikConvert.DateToXML(DueDate) +@"</DueDate>" + "\r\n";
				if (EntryID.Length>0) strXML += @"<EntryID>"+ SecurityElement.Escape(EntryID) +@"</EntryID>" + "\r\n";
				if (ForeColor!= Color.Empty) strXML += @"<ForeColor>"+ zalvevikConvert.ColorToString(ForeColor) +@"</ForeColor>" + "\r\n";				
				if (Image != -1) strXML += @"<Image>"+ Image.ToString() +@"</Image>" + "\r\n";
				if (Owner.Length > 0) strXML += @"<Owner>"+ SecurityElement.Escape(Owner) +@"</Owner>" + "\r\n";
				if (PercentComplete>0) strXML += @"<PercentComplete>"+ PercentComplete.ToString() +@"</PercentComplete>" + "\r\n";
				if (RecordID !=0) strXML += @"<RecordID>"+ RecordID.ToString() +@"</RecordID>" + "\r\n";
				if (StartDate.Year >10) strXML += @"<StartDate>"+ zalvevikConvert.DateToXML(StartDate) +@"</StartDate>" + "\r\n";
				// Status is written by its enum name, which the XML constructor compares against
				// the same names.
				if (Status != enumStatus.NotStarted) strXML += @"<Status>"+ Status +@"</Status>" + "\r\n";
				if (Subject.Length > 0) strXML += @"<Subject>"+ SecurityElement.Escape(Subject) +@"</Subject>" + "\r\n";
				
				strXML += @"</TASK>" + "\r\n";

				return strXML;
			}
			set
			{}
		}
		#endregion Propriétés

		#region Enumérateurs
		/// <summary>
		/// Property unique int identifier for each property
		/// </summary>
		public enum Property
		{
			BackColor,
			BackColorTo,
			Body,
			Cargo,
			Categories,
			Complete,
			Data,
			DueDate,
			EntryID,
			ForeColor,
			Image,
			Owner,
			PercentComplete,
			RecordID,
			StartDate,
			Status,
			Subject,
		};

		/// <summary>
		/// Statuts possibles d'une tâche
		/// </summary>
		public enum enumStatus
		{
			Complete,
			Deferred,
			InProgress,
			NotStarted,
			Waiting,
		};


		#endregion Enumérateurs
	}
}
