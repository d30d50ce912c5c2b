namespace TalroRix.UI
{
	using System;
	using System.ComponentModel;
	using System.Drawing;
	using System.Globalization;

	/// <summary>
	/// A number box. Assigning InputText (a number, or text the user types) parses it, sets Text
	/// and Value and runs the block, which raises DataReady with Value. Input that does not parse
	/// turns the box BadInputBackColor and passes nothing.
	/// </summary>
	public class NumericText : TextEntry
	{
		private object m_inputText = "";
		private double m_dValue;
		private bool m_bAllowDateTime;
		private bool m_bAllowFormattedNumeric;
		private bool m_bAllowHex;
		private bool m_bBadInput;
		private Color m_badInputBackColor = Color.Yellow;

		#region Constructors

		public NumericText()
		{
			BackColor = SystemColors.Window;
			AddPin("InputText", PinType.DataIn, PinGroup.None);
			AddPin("Value", PinType.DataOut, 1);
		}

		#endregion

		#region Properties

		/// <summary>
		/// A number, or text that AllowHex, AllowDateTime and AllowFormattedNumeric say how to read.
		/// </summary>
		public object InputText
		{
			get { return m_inputText; }
			set
			{
				m_inputText = value;
				double number;
				m_bBadInput = !TryParse(value, out number);
				m_box.BackColor = m_bBadInput ? m_badInputBackColor : BackColor;
				m_box.Text = value is string ? ((string)value).Trim() : Convert.ToString(value, CultureInfo.CurrentCulture);
				if (m_bBadInput)
					return;
				m_dValue = number;
				RunFrom("InputText");
			}
		}

		/// <summary>
		/// The last number that parsed.
		/// </summary>
		public double Value
		{
			get { return m_dValue; }
			set { m_dValue = value; }
		}

		/// <summary>
		/// The text shown; setting it only shows it.
		/// </summary>
		[Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public override string Text
		{
			get { return m_box.Text; }
			set { m_box.Text = value; }
		}

		public Color BadInputBackColor
		{
			get { return m_badInputBackColor; }
			set
			{
				m_badInputBackColor = value;
				if (m_bBadInput)
					m_box.BackColor = value;
			}
		}

		/// <summary>
		/// Text that is a date or time is read as its OLE Automation date.
		/// </summary>
		public bool AllowDateTime
		{
			get { return m_bAllowDateTime; }
			set { m_bAllowDateTime = value; }
		}

		/// <summary>
		/// Text may carry group separators, a currency sign or parentheses.
		/// </summary>
		public bool AllowFormattedNumeric
		{
			get { return m_bAllowFormattedNumeric; }
			set { m_bAllowFormattedNumeric = value; }
		}

		/// <summary>
		/// Text that is no decimal number may be hexadecimal, with or without 0x or &amp;H.
		/// </summary>
		public bool AllowHex
		{
			get { return m_bAllowHex; }
			set { m_bAllowHex = value; }
		}

		#endregion

		#region Parsing

		protected override void OnBackColorChanged(EventArgs e)
		{
			base.OnBackColorChanged(e);
			if (!m_bBadInput)
				m_box.BackColor = BackColor;
		}

		protected override void Commit()
		{
			InputText = m_box.Text;
		}

		private bool TryParse(object input, out double number)
		{
			number = 0;
			string text = input as string;
			if (text == null)
			{
				if (input is DateTime)
				{
					number = ((DateTime)input).ToOADate();
					return m_bAllowDateTime;
				}
				if (!(input is IConvertible))
					return false;
				number = Convert.ToDouble(input, CultureInfo.CurrentCulture);
				return true;
			}

			text = text.Trim();
			NumberStyles styles = m_bAllowFormattedNumeric ? NumberStyles.Any : NumberStyles.Float;
			if (double.TryParse(text, styles, CultureInfo.CurrentCulture, out number))
				return true;
			if (m_bAllowHex)
			{
				string digits = text;
				if (digits.StartsWith("0x", StringComparison.OrdinalIgnoreCase)
					|| digits.StartsWith("&H", StringComparison.OrdinalIgnoreCase))
					digits = digits.Substring(2);
				long whole;
				if (long.TryParse(digits, NumberStyles.AllowHexSpecifier, CultureInfo.InvariantCulture, out whole))
				{
					number = whole;
					return true;
				}
			}
			DateTime date;
			if (m_bAllowDateTime && DateTime.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.None, out date))
			{
				number = date.ToOADate();
				return true;
			}
			return false;
		}

		#endregion
	}
}
