using System;
using System.Drawing;
using System.Globalization;
using System.Xml;

namespace Zalvevik.Conversion
{
	/// <summary>
	/// Turns the values of the PIM items into the text of their XML and back.
	/// </summary>
	public class zalvevikConvert
	{
		public zalvevikConvert()
		{
		}

		/// <summary>
		/// A known colour is written by its name, any other as "A,R,G,B".
		/// </summary>
		public static string ColorToString(Color clrColor)
		{
			if(clrColor.IsNamedColor)
				return clrColor.Name;
			return clrColor.A + "," + clrColor.R + "," + clrColor.G + "," + clrColor.B;
		}

		/// <summary>
		/// Reads what ColorToString wrote: a colour name, or "A,R,G,B" (or "R,G,B").
		/// </summary>
		public static Color StringToColor(string strColor)
		{
			string[] astrParts = strColor.Split(',');

			if(astrParts.Length == 4)
				return Color.FromArgb(Convert.ToInt32(astrParts[0]), Convert.ToInt32(astrParts[1]), Convert.ToInt32(astrParts[2]), Convert.ToInt32(astrParts[3]));
			if(astrParts.Length == 3)
				return Color.FromArgb(Convert.ToInt32(astrParts[0]), Convert.ToInt32(astrParts[1]), Convert.ToInt32(astrParts[2]));
			return Color.FromName(strColor.Trim());
		}

		/// <summary>
		/// Writes "Name;Size;Style;Unit", for example "Times New Roman;12;Bold;Point".
		/// </summary>
		public static string FontToString(Font fntFont)
		{
			return fntFont.Name + ";" + fntFont.Size.ToString(CultureInfo.InvariantCulture) + ";" + fntFont.Style.ToString() + ";" + fntFont.Unit.ToString();
		}

		/// <summary>
		/// Reads what FontToString wrote.
		/// </summary>
		public static Font StringToFont(string strFont)
		{
			string[] astrParts = strFont.Split(';');

			return new Font(astrParts[0], Convert.ToSingle(astrParts[1], CultureInfo.InvariantCulture),
				(FontStyle) Enum.Parse(typeof(FontStyle), astrParts[2]),
				(GraphicsUnit) Enum.Parse(typeof(GraphicsUnit), astrParts[3]));
		}

		/// <summary>
		/// Writes the date as child elements: Year, Month, Day, Hour, Minute and Second.
		/// </summary>
		public static string DateToXML(DateTime dtDate)
		{
			return "<Year>" + dtDate.Year + "</Year><Month>" + dtDate.Month + "</Month><Day>" + dtDate.Day + "</Day>" +
				"<Hour>" + dtDate.Hour + "</Hour><Minute>" + dtDate.Minute + "</Minute><Second>" + dtDate.Second + "</Second>";
		}

		/// <summary>
		/// Reads the child elements that DateToXML wrote; a missing part keeps the value of
		/// 1 January 0001, midnight.
		/// </summary>
		public static DateTime XMLToDate(XmlNodeList xmlNodes)
		{
			int nYear = 1, nMonth = 1, nDay = 1, nHour = 0, nMinute = 0, nSecond = 0;

			foreach(XmlNode xmlNode in xmlNodes)
			{
				string strName = xmlNode.Name.ToUpperInvariant();

				if(strName == "YEAR")
					nYear = Convert.ToInt32(xmlNode.InnerText);
				if(strName == "MONTH")
					nMonth = Convert.ToInt32(xmlNode.InnerText);
				if(strName == "DAY")
					nDay = Convert.ToInt32(xmlNode.InnerText);
				if(strName == "HOUR")
					nHour = Convert.ToInt32(xmlNode.InnerText);
				if(strName == "MINUTE")
					nMinute = Convert.ToInt32(xmlNode.InnerText);
				if(strName == "SECOND")
					nSecond = Convert.ToInt32(xmlNode.InnerText);
			}
			return new DateTime(nYear, nMonth, nDay, nHour, nMinute, nSecond);
		}

		/// <summary>
		/// Reads a fill type written by its name.
		/// </summary>
		public static Zalvevik.enumFillType StringToFillType(string strFillType)
		{
			return (Zalvevik.enumFillType) Enum.Parse(typeof(Zalvevik.enumFillType), strFillType.Trim(), true);
		}

		/// <summary>
		/// Reads a border type written by its name.
		/// </summary>
		public static Zalvevik.enumBorderType StringToBorder(string strBorder)
		{
			return (Zalvevik.enumBorderType) Enum.Parse(typeof(Zalvevik.enumBorderType), strBorder.Trim(), true);
		}
	}
}

namespace Zalvevik.PIM
{

  ///<summary>
  ///DayFormatConverter is a sub class of TypeConverter and overrides
  ///the CanConvertTo and ConvertTo methods since we need to convert from the 
  ///day format to InstanceDescriptor for design time properties generation.
  ///</summary>
  [System.ComponentModel.Browsable (false)]
  public class DayFormatConverter : System.ComponentModel.TypeConverter 
  {
    ///<summary>
    ///This member overrides TypeConverter.CanConvertTo.
    ///</summary>
    public override bool CanConvertTo(System.ComponentModel.ITypeDescriptorContext context, Type destinationType) 
    {
      // Declaring InstanceDescriptor support lets the form designer ask ConvertTo how to generate
      // code that recreates a day format.
      if (destinationType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor)) 
      {
        return true;
      }
      return base.CanConvertTo(context, destinationType);
    }

    ///<summary>
    ///This member overrides TypeConverter.ConvertTo.
    ///</summary>
    public override object ConvertTo(System.ComponentModel.ITypeDescriptorContext context, 
      System.Globalization.CultureInfo culture, object value, Type destinationType) 
    {
      // The descriptor refers only to zalvevikDayFormat's parameterless constructor and passes no
      // arguments. It is marked incomplete (false), so the designer is expected to set the
      // property values separately.
      if ( (destinationType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor)) &&
        (value is zalvevikDayFormat) )
      {
        // We'll convert to the InstanceDescriptor object here 
        zalvevikDayFormat dayFormat = (zalvevikDayFormat) value;

        // This is the type of the class that contains the constructor that we'll use.
        System.Type objClass = typeof(zalvevikDayFormat);

        // Get the default Constructor.
        // Since we won't pass any parameters to the Constructor we create a parameters array of type System.Type
        // containing no elements.
        System.Type[] arrTypes = new System.Type[]{};
        System.Reflection.ConstructorInfo objDefaultConstructor = objClass.GetConstructor(arrTypes);

        // If zalvevikDayFormat has no public parameterless constructor, the request goes to the
        // base converter.
        if (objDefaultConstructor != null) 
        {
          // We've found the default Constructor so we'll  
          // create an instance of the InstanceDescriptor by passing the default constructor's
          // meta data (System.Reflection.MemberInfo) and no arguments.
          return new System.ComponentModel.Design.Serialization.InstanceDescriptor(objDefaultConstructor, null, false);
        }
      }

      return base.ConvertTo(context, culture, value, destinationType);
    }
  }
}
