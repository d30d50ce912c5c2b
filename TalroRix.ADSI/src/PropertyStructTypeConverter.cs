using System;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Reflection;

namespace TalroRix.ADSI
{
	/// <summary>
	/// Type converter class for PropertyStruct
	/// </summary>
	public class PropertyStructTypeConverter : TypeConverter
	{
		/// <summary>
		/// Returns whether getting the properties is supported.
		/// </summary>
		public override bool GetPropertiesSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		/// <summary>
		/// Gets the collection of properties for the PropertyStruct static type.
		/// </summary>
		public override PropertyDescriptorCollection GetProperties(ITypeDescriptorContext context, object value, Attribute[] attributes)
		{
			return TypeDescriptor.GetProperties(value, attributes);
		}

		/// <summary>
		/// Overridden. Returns whether the converter can convert the PropertyStruct class
		/// to the given destination type, in this case InstanceDescriptor.
		/// </summary>
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			if 	(destinationType == typeof(InstanceDescriptor))
			{
				return true;
			}
			return base.CanConvertTo(context, destinationType);
		}

		/// <summary>
		/// Converts the given PropertyStruct class instance to an InstanceDescriptor.
		/// </summary>
		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo cInfo, object value, Type destinationType)
		{
			if 	(destinationType == typeof(InstanceDescriptor))
			{
				// Designer serialization always emits the three-argument constructor, so
				// ShowInPropertyPage survives the round trip.
				Type[] constructor1Types = new Type[] {typeof(string), typeof(object), typeof(bool)};
				ConstructorInfo ci = typeof(PropertyStruct).GetConstructor(constructor1Types);
				PropertyStruct prop = value as PropertyStruct;

				object[] atts = null;

				// A value that is not a PropertyStruct is read through reflection. It must expose
				// Name, Value and a bool ShowInPropertyPage; otherwise a property lookup returns
				// null and the call throws.
				if (prop == null)
				{
					Type type = value.GetType();
					string name = type.GetProperty("Name").GetValue(value, null).ToString();
					object val = type.GetProperty("Value").GetValue(value, null);
					bool show = (bool)type.GetProperty("ShowInPropertyPage").GetValue(value, null);
					atts = new object[] {name, val, show};				
				}
				else
				{
					atts = new object[] {prop.Name, prop.Value, prop.ShowInPropertyPage};
				}
				return new InstanceDescriptor(ci, atts);
			}
			return base.ConvertTo(context, cInfo, value, destinationType);
		}
	}
}
