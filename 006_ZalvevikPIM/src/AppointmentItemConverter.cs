using System;
using System.Reflection;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;

namespace Zalvevik.PIM
{
	/// <summary>
	/// Provides a type converter to convert <see cref="zalvevikAppointmentItem"/> 
	/// objects to and from various other representations.
	/// </summary>
	[System.ComponentModel.BrowsableAttribute(false)]
	public class AppointmentItemConverter : TypeConverter
	{
		/// <summary>
		/// Lets the designer's code serializer ask for an InstanceDescriptor.
		/// </summary>
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			if(destinationType == typeof(InstanceDescriptor))
			{
				return true;
			}
			return base.CanConvertTo(context, destinationType);
		}

		/// <summary>
		/// Describes a call to the parameterless constructor; the properties are written after it.
		/// </summary>
		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
		{
			if(destinationType == typeof(InstanceDescriptor) && value is zalvevikAppointmentItem)
			{
				ConstructorInfo constructorInfo = 
					typeof(zalvevikAppointmentItem).GetConstructor(new Type[0]);

				if(constructorInfo != null)
				{
					return new InstanceDescriptor(constructorInfo, null, false);
				}
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
