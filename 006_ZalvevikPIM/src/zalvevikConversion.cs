using System;

namespace Zalvevik.PIM
{
	/// <summary>
	/// Summary description for zalvevikConversion.
	/// </summary>
	public class zalvevikConversion
	{
		public zalvevikConversion()
		{
		}
	}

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
