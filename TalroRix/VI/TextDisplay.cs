namespace TalroRix.VI
{
	using System;
	using System.Drawing;

	/// <summary>
	/// A text an instrument shows (the on and off texts of a switch), with its font, colour and
	/// style.
	/// </summary>
	public class TextDisplay
	{
		private bool m_bVisible;
		private string m_strText;
		private Font m_font;
		private Color m_color;
		private TextDisplayStyle m_style;
		private Font m_drawFont;

		#region Constructors

		public TextDisplay(bool visible, string text, Font font, Color color, TextDisplayStyle style)
		{
			m_bVisible = visible;
			m_strText = text == null ? "" : text;
			m_font = font;
			m_color = color;
			m_style = style;
		}

		#endregion

		#region Properties

		public bool Visible
		{
			get { return m_bVisible; }
		}

		public string Text
		{
			get { return m_strText; }
		}

		public Font Font
		{
			get { return m_font; }
		}

		public Color Color
		{
			get { return m_color; }
		}

		public TextDisplayStyle Style
		{
			get { return m_style; }
		}

		/// <summary>
		/// The font drawn with: bold for the Bold style.
		/// </summary>
		internal Font DrawFont
		{
			get
			{
				if (m_drawFont == null)
					m_drawFont = m_style == TextDisplayStyle.Bold ? new Font(m_font, FontStyle.Bold) : m_font;
				return m_drawFont;
			}
		}

		#endregion

		#region Drawing

		/// <summary>
		/// The size the text needs.
		/// </summary>
		internal Size Measure(Graphics g, string text)
		{
			return Size.Ceiling(g.MeasureString(text, DrawFont));
		}

		/// <summary>
		/// Draws the text in the rectangle, vertically centred.
		/// </summary>
		internal void Draw(Graphics g, string text, Rectangle rect, StringAlignment alignment)
		{
			using (Brush brush = new SolidBrush(m_color))
			using (StringFormat format = new StringFormat())
			{
				format.Alignment = alignment;
				format.LineAlignment = StringAlignment.Center;
				g.DrawString(text, DrawFont, brush, rect, format);
			}
		}

		#endregion
	}

	/// <summary>
	/// The caption of an instrument; it takes a strip of the instrument where Placement says.
	/// </summary>
	public class Caption : TextDisplay
	{
		private CaptionPlacement m_placement;

		public Caption(bool visible, CaptionPlacement placement, string text, Font font, Color color, TextDisplayStyle style)
			: base(visible, text, font, color, style)
		{
			m_placement = placement;
		}

		public CaptionPlacement Placement
		{
			get { return m_placement; }
		}

		/// <summary>
		/// Draws the caption, when visible, and takes its strip from the area.
		/// </summary>
		internal void DrawIn(Graphics g, ref Rectangle area)
		{
			if (!Visible)
				return;
			Size size = Measure(g, Text);
			if (m_placement == CaptionPlacement.Left)
				Draw(g, Text, Painter.Take(ref area, Painter.Side.Left, size.Width + 2), StringAlignment.Near);
			else
				Draw(g, Text, Painter.Take(ref area, Painter.Side.Top, size.Height),
					m_placement == CaptionPlacement.Top ? StringAlignment.Near : StringAlignment.Center);
		}
	}

	/// <summary>
	/// The value an instrument shows as a number, with Precision decimals.
	/// </summary>
	public class ReadOnlyDisplay : TextDisplay
	{
		private int m_nPrecision;

		public ReadOnlyDisplay(bool visible, Font font, Color color, TextDisplayStyle style, int precision)
			: base(visible, "", font, color, style)
		{
			m_nPrecision = precision;
		}

		public int Precision
		{
			get { return m_nPrecision; }
		}

		/// <summary>
		/// The value as the display writes it.
		/// </summary>
		internal string Format(decimal value)
		{
			string digits = "F" + Math.Max(0, m_nPrecision);
			if (Style != TextDisplayStyle.Engineering || value == 0)
				return value.ToString(digits);
			double number = (double)value;
			int exponent = (int)Math.Floor(Math.Log10(Math.Abs(number)) / 3) * 3;
			return (number / Math.Pow(10, exponent)).ToString(digits) + (exponent != 0 ? "E" + exponent : "");
		}
	}
}
