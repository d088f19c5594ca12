/*
 * Lets designer code serialization recreate a zalvevikTaskItem by calling its parameterless
 * constructor, described as an InstanceDescriptor; every other conversion goes to the base
 * TypeConverter.
 */
using System;
using System.Reflection;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;

namespace Zalvevik.PIM
{
	/// <summary>
	/// Provides a type converter to convert <see cref="zalvevikTaskItem"/> 
	/// objects to and from various other representations.
	/// </summary>
	[System.ComponentModel.BrowsableAttribute(false)]
	public class TaskItemConverter : TypeConverter
	{
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			if(destinationType == typeof(InstanceDescriptor))
			{
				return true;
			}
			return base.CanConvertTo(context, destinationType);
		}
		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
		{
			if(destinationType == typeof(InstanceDescriptor) && value is zalvevikTaskItem)
			{
				zalvevikTaskItem item = (zalvevikTaskItem) value;
				
				// An empty type array makes GetConstructor look for the public parameterless
				// constructor; if none exists, the code falls through to the base conversion.
				Type [] paramTypes = new Type[0];
				ConstructorInfo constructorInfo = 
					typeof(zalvevikTaskItem).GetConstructor(paramTypes);

				if(constructorInfo != null)
				{
					// Null arguments match the empty constructor, and isComplete false tells the
					// serializer the descriptor does not capture the item's state, so its property
					// values are written separately.
					return new InstanceDescriptor(constructorInfo, null, false);
				}
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
