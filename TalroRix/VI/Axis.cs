namespace TalroRix.VI
{
	using System;
	using System.Drawing;
	using System.Drawing.Drawing2D;

	/// <summary>
	/// The x axis of a strip chart: it scrolls with the data, so it has ticks and labels but no
	/// fixed range.
	/// </summary>
	public class ScrollableAxis
	{
		private int m_nMajorTickCount;
		private int m_nMinorTickCount;
		private Color m_majorTickColor;
		private Color m_minorTickColor;
		private Color m_labelColor;
		private Font m_labelFont;
		private int m_nLabelPrecision;
		private string m_strTitle;
		private AxisPlacement m_placement;

		public ScrollableAxis(int majorTickCount, int minorTickCount, Color majorTickColor, Color minorTickColor,
			Color labelColor, Font labelFont, int labelPrecision, string title, AxisPlacement placement)
		{
			m_nMajorTickCount = majorTickCount;
			m_nMinorTickCount = minorTickCount;
			m_majorTickColor = majorTickColor;
			m_minorTickColor = minorTickColor;
			m_labelColor = labelColor;
			m_labelFont = labelFont;
			m_nLabelPrecision = labelPrecision;
			m_strTitle = title;
			m_placement = placement;
		}

		#region Properties

		/// <summary>
		/// Major ticks between the two end ticks.
		/// </summary>
		public int MajorTickCount
		{
			get { return m_nMajorTickCount; }
		}

		/// <summary>
		/// Minor ticks between two major ticks.
		/// </summary>
		public int MinorTickCount
		{
			get { return m_nMinorTickCount; }
		}

		public Color MajorTickColor
		{
			get { return m_majorTickColor; }
		}

		public Color MinorTickColor
		{
			get { return m_minorTickColor; }
		}

		public Color LabelColor
		{
			get { return m_labelColor; }
		}

		public Font LabelFont
		{
			get { return m_labelFont; }
		}

		/// <summary>
		/// Decimals of the tick labels.
		/// </summary>
		public int LabelPrecision
		{
			get { return m_nLabelPrecision; }
		}

		public string Title
		{
			get { return m_strTitle; }
		}

		public AxisPlacement Placement
		{
			get { return m_placement; }
		}

		#endregion

		internal string Label(double value)
		{
			return value.ToString("F" + Math.Max(0, m_nLabelPrecision));
		}
	}

	/// <summary>
	/// The y axis of a strip chart: a scrollable axis with a fixed range.
	/// </summary>
	public class Axis : ScrollableAxis
	{
		private int m_nMinimum;
		private int m_nMaximum;

		public Axis(int minimum, int maximum, int majorTickCount, int minorTickCount, Color majorTickColor,
			Color minorTickColor, Color labelColor, Font labelFont, int labelPrecision, string title, AxisPlacement placement)
			: base(majorTickCount, minorTickCount, majorTickColor, minorTickColor, labelColor, labelFont, labelPrecision, title, placement)
		{
			m_nMinimum = minimum;
			m_nMaximum = maximum;
		}

		public int Minimum
		{
			get { return m_nMinimum; }
		}

		public int Maximum
		{
			get { return m_nMaximum; }
		}
	}

	/// <summary>
	/// The look of a chart's grid lines.
	/// </summary>
	public class Grid
	{
		private bool m_bVisible;
		private Color m_color;
		private DashStyle m_dashStyle;

		public Grid(bool visible, Color color, DashStyle dashStyle)
		{
			m_bVisible = visible;
			m_color = color;
			m_dashStyle = dashStyle;
		}

		public bool Visible
		{
			get { return m_bVisible; }
		}

		public Color Color
		{
			get { return m_color; }
		}

		public DashStyle DashStyle
		{
			get { return m_dashStyle; }
		}
	}

	/// <summary>
	/// How one line of a chart's data is drawn: a grid line's look with a width.
	/// </summary>
	public class Plot : Grid
	{
		private float m_fWidth;

		public Plot(float width, DashStyle dashStyle, Color color, bool visible)
			: base(visible, color, dashStyle)
		{
			m_fWidth = width;
		}

		public float Width
		{
			get { return m_fWidth; }
		}
	}
}
