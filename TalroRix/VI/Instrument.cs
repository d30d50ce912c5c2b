namespace TalroRix.VI
{
	using System.Drawing;
	using TalroRix.UI;

	/// <summary>
	/// What the instruments share: the frame and the kind of surface.
	/// </summary>
	public abstract class Instrument : ControlBlock
	{
		private Border m_border = Border.Sunken;
		private ControlSurface m_controlSurface = ControlSurface.Writeable;

		public Border Border
		{
			get { return m_border; }
			set { m_border = value; Invalidate(); }
		}

		public ControlSurface ControlSurface
		{
			get { return m_controlSurface; }
			set { m_controlSurface = value; Invalidate(); }
		}

		/// <summary>
		/// Draws the frame and returns the area inside it, with a small margin.
		/// </summary>
		protected Rectangle DrawFrame(Graphics g)
		{
			Rectangle area = Painter.DrawBorder(g, ClientRectangle, m_border);
			area.Inflate(-2, -2);
			return area;
		}
	}

	/// <summary>
	/// An instrument with a scale from MinValue to MaxValue (BarMeter, Knob): its ticks, labels,
	/// caption and the display of its value.
	/// </summary>
	public abstract class ScaleInstrument : Instrument
	{
		private Caption m_caption = new Caption(false, CaptionPlacement.Center, "", System.Windows.Forms.Control.DefaultFont, Color.Black, TextDisplayStyle.Text);
		private ReadOnlyDisplay m_displayValue = new ReadOnlyDisplay(false, System.Windows.Forms.Control.DefaultFont, Color.Black, TextDisplayStyle.Text, 0);
		private Font m_labelFont = System.Windows.Forms.Control.DefaultFont;
		private int m_nLabelPrecision;
		private int m_nMajorTickCount = 4;
		private int m_nMinorTickCount = 3;
		private decimal m_dMaxValue = 100;
		private decimal m_dMinValue;

		#region Properties

		public Caption Caption
		{
			get { return m_caption; }
			set { m_caption = value; Invalidate(); }
		}

		/// <summary>
		/// How the value is shown as a number.
		/// </summary>
		public ReadOnlyDisplay DisplayValue
		{
			get { return m_displayValue; }
			set { m_displayValue = value; Invalidate(); }
		}

		public Font LabelFont
		{
			get { return m_labelFont; }
			set { m_labelFont = value; Invalidate(); }
		}

		/// <summary>
		/// Decimals of the scale labels.
		/// </summary>
		public int LabelPrecision
		{
			get { return m_nLabelPrecision; }
			set { m_nLabelPrecision = value; Invalidate(); }
		}

		/// <summary>
		/// Major ticks between the two end ticks.
		/// </summary>
		public int MajorTickCount
		{
			get { return m_nMajorTickCount; }
			set { m_nMajorTickCount = value; Invalidate(); }
		}

		/// <summary>
		/// Minor ticks between two major ticks.
		/// </summary>
		public int MinorTickCount
		{
			get { return m_nMinorTickCount; }
			set { m_nMinorTickCount = value; Invalidate(); }
		}

		public decimal MaxValue
		{
			get { return m_dMaxValue; }
			set { m_dMaxValue = value; Invalidate(); }
		}

		public decimal MinValue
		{
			get { return m_dMinValue; }
			set { m_dMinValue = value; Invalidate(); }
		}

		#endregion

		/// <summary>
		/// A scale label.
		/// </summary>
		protected string Label(double value)
		{
			return value.ToString("F" + System.Math.Max(0, m_nLabelPrecision));
		}
	}
}
