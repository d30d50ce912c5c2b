namespace TalroRix
{
	using System;
	using System.ComponentModel;
	using System.Globalization;

	/// <summary>
	/// Grants no licence: a block's LicenseProvider attribute names it.
	/// </summary>
	public class TalroRixLicenseProvider : LicenseProvider
	{
		public override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions)
		{
			return null;
		}
	}

	/// <summary>
	/// Edits an object property as text: a whole number becomes an int, another number a double,
	/// anything else stays a string.
	/// </summary>
	public class SimpleObjectConverter : TypeConverter
	{
		public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
		{
			return sourceType == typeof(string) || base.CanConvertFrom(context, sourceType);
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			string text = value as string;
			if (text == null)
				return base.ConvertFrom(context, culture, value);
			int whole;
			double number;
			if (int.TryParse(text, NumberStyles.Integer, culture, out whole))
				return whole;
			if (double.TryParse(text, NumberStyles.Float, culture, out number))
				return number;
			return text;
		}
	}

	/// <summary>
	/// Edits a numeric search value as text: the text must be a number.
	/// </summary>
	public class NumericInputConverter : SimpleObjectConverter
	{
		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			string text = value as string;
			if (text == null)
				return base.ConvertFrom(context, culture, value);
			return double.Parse(text, NumberStyles.Float, culture);
		}
	}
}
