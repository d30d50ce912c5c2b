/*
 * Records a running series of samples and draws the newest of them as a line over a gridded plot.
 * Setting Value calls RunFrom, and RunBlock appends the value to m_points, counts it in
 * m_lSampleCount and trims the list to BufferSize from the oldest end. Setting Reset goes through
 * PropertySet, and the clearing happens in InvokePendingActions. OnPaint turns the sample count
 * into an x window of DisplaySize sample numbers, takes caption and axis-label strips off the
 * inside of the frame, and draws the grid, ticks and labels, then the line of the first Plot
 * clipped to the plot.
 */
namespace TalroRix.VI
{
	using System;
	using System.Collections.Generic;
	using System.Drawing;
	using System.Drawing.Drawing2D;
	using System.Windows.Forms;

	/// <summary>
	/// A strip chart. Each Value it is given (a wire sink) adds a point, drawn in the colour of the
	/// first of Plots against the range of YAxis. The last DisplaySize points show, scrolling once
	/// the chart is full; BufferSize points are kept. Reset (a wire sink) set to true clears it.
	/// </summary>
	public class StripChart : Instrument
	{
		/// <summary>
		/// How dates label the x axis in DateTimeMode.
		/// </summary>
		public enum DateLabelFormat
		{
			None,
			File
		}

		/// <summary>
		/// Holds at most BufferSize values, oldest first; the last entry is sample number
		/// m_lSampleCount - 1.
		/// </summary>
		private readonly List<double> m_points = new List<double>();
		/// <summary>
		/// Counts every sample since construction or the last reset, including those Trim has
		/// dropped, so x positions are sample numbers, not list indexes.
		/// </summary>
		private long m_lSampleCount;
		private double m_dValue;
		private bool m_bReset;
		private AutoScale m_autoScale = AutoScale.None;
		private int m_nBufferSize = 1000;
		private string m_strCaption = "";
		private DateLabelFormat m_dateTimeFormat = DateLabelFormat.None;
		private bool m_bDateTimeMode;
		private int m_nDisplaySize = 100;
		private Grid m_majorGrid = new Grid(true, Color.Gray, DashStyle.Solid);
		private Grid m_minorGrid = new Grid(false, Color.LightGray, DashStyle.Dot);
		private Color m_plotBackgroundColor = Color.White;
		private Plot[] m_plots = new Plot[] { new Plot(1, DashStyle.Solid, Color.Red, true) };
		/// <summary>
		/// Multiplies sample numbers only in the x labels; it does not change where points are
		/// drawn.
		/// </summary>
		private int m_nStepSize = 1;
		private ScrollableAxis m_xAxis = new ScrollableAxis(2, 3, Color.Black, Color.Black, Color.Black,
			System.Windows.Forms.Control.DefaultFont, 0, "", AxisPlacement.Horizontal);
		private Axis m_yAxis = new Axis(0, 100, 4, 3, Color.Black, Color.Black, Color.Black,
			System.Windows.Forms.Control.DefaultFont, 0, "", AxisPlacement.Left);

		#region Constructors

		public StripChart()
		{
			AddPin("Value", PinType.DataIn, PinGroup.None);
			AddPin("Reset", PinType.ActionIn, PinGroup.None);
		}

		#endregion

		#region Properties

		protected override Size DefaultSize
		{
			get { return new Size(232, 168); }
		}

		/// <summary>
		/// The newest point; setting it runs the block, which adds it to the chart.
		/// </summary>
		public double Value
		{
			get { return m_dValue; }
			set
			{
				m_dValue = value;
				// Stored before RunFrom so that RunBlock appends the new value.
				RunFrom("Value");
			}
		}

		/// <summary>
		/// Set to true, clears the chart.
		/// </summary>
		public bool Reset
		{
			get { return m_bReset; }
			set
			{
				m_bReset = value;
				// Only marks the property as set. Clearing is done in InvokePendingActions, and
				// only while Reset is true, so setting it to false clears nothing.
				PropertySet("Reset");
			}
		}

		public AutoScale AutoScale
		{
			get { return m_autoScale; }
			set { m_autoScale = value; }
		}

		/// <summary>
		/// How many points are kept; the oldest go first.
		/// </summary>
		public int BufferSize
		{
			get { return m_nBufferSize; }
			// At least 1, and applied at once: with 1000 points kept, setting 200 drops the 800
			// oldest.
			set { m_nBufferSize = Math.Max(1, value); Trim(); Invalidate(); }
		}

		/// <summary>
		/// Drawn above the plot in Font and ForeColor.
		/// </summary>
		public string Caption
		{
			get { return m_strCaption; }
			// Null becomes empty so that OnPaint can test Length.
			set { m_strCaption = value == null ? "" : value; Invalidate(); }
		}

		public DateLabelFormat DateTimeFormat
		{
			get { return m_dateTimeFormat; }
			set { m_dateTimeFormat = value; }
		}

		public bool DateTimeMode
		{
			get { return m_bDateTimeMode; }
			set { m_bDateTimeMode = value; }
		}

		/// <summary>
		/// How many of the newest points show.
		/// </summary>
		public int DisplaySize
		{
			get { return m_nDisplaySize; }
			// At least 2, so xMax is above xMin and Ticks and Map get a non-empty range.
			set { m_nDisplaySize = Math.Max(2, value); Invalidate(); }
		}

		public Grid MajorGrid
		{
			get { return m_majorGrid; }
			set { m_majorGrid = value; Invalidate(); }
		}

		public Grid MinorGrid
		{
			get { return m_minorGrid; }
			set { m_minorGrid = value; Invalidate(); }
		}

		public Color PlotBackgroundColor
		{
			get { return m_plotBackgroundColor; }
			set { m_plotBackgroundColor = value; Invalidate(); }
		}

		/// <summary>
		/// The look of the chart's lines; the values are drawn as the first.
		/// </summary>
		public Plot[] Plots
		{
			get { return m_plots; }
			set { m_plots = value; Invalidate(); }
		}

		/// <summary>
		/// The x distance between two points, for the x labels.
		/// </summary>
		public int StepSize
		{
			get { return m_nStepSize; }
			set { m_nStepSize = value; Invalidate(); }
		}

		public ScrollableAxis XAxis
		{
			get { return m_xAxis; }
			set { m_xAxis = value; Invalidate(); }
		}

		public Axis YAxis
		{
			get { return m_yAxis; }
			set { m_yAxis = value; Invalidate(); }
		}

		#endregion

		#region Run

		protected override void RunBlock()
		{
			m_points.Add(m_dValue);
			m_lSampleCount++;
			Trim();
			Invalidate();
		}

		protected override void InvokePendingActions()
		{
			// Needs both a pending Reset action and a true value.
			if (ActionPending("Reset") && m_bReset)
			{
				m_points.Clear();
				// Zeroing the count restarts the x window at sample 0.
				m_lSampleCount = 0;
				Invalidate();
			}
		}

		private void Trim()
		{
			if (m_points.Count > m_nBufferSize)
				m_points.RemoveRange(0, m_points.Count - m_nBufferSize);
		}

		#endregion

		#region Drawing

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			Graphics g = e.Graphics;
			Rectangle area = DrawFrame(g);
			if (m_strCaption.Length > 0)
				TextRenderer.DrawText(g, m_strCaption, Font, Painter.Take(ref area, Painter.Side.Top, Font.Height + 2),
					ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);

			// The window shows DisplaySize samples, the newest at its right end once it is full.
			long first = Math.Max(0, m_lSampleCount - m_nDisplaySize);
			double xMin = first;
			// With DisplaySize 100 and 250 samples, the window is 150..249. With 30 samples it is
			// 0..99, and the line fills only its left part.
			double xMax = first + m_nDisplaySize - 1;
			double yMin = m_yAxis.Minimum;
			double yMax = m_yAxis.Maximum;

			int yLabelWidth = Math.Max(Measure(g, m_yAxis, yMin).Width, Measure(g, m_yAxis, yMax).Width);
			// The label of the rightmost x value is taken as the widest x label, and it sizes the
			// bottom strip. Half its width is kept free at the plot's right so that label, centred
			// on the last tick, fits. Half its height is kept at the top for the top y label,
			// which is centred on its tick.
			Size xLabel = Measure(g, m_xAxis, xMax * m_nStepSize);
			// The extra 5 px hold the 4 px x ticks below the plot.
			Painter.Take(ref area, Painter.Side.Bottom, xLabel.Height + 5);
			Painter.Take(ref area, Painter.Side.Left, yLabelWidth + 5);
			Rectangle plot = Rectangle.FromLTRB(area.Left, area.Top + xLabel.Height / 2, area.Right - xLabel.Width / 2, area.Bottom);
			if (plot.Width < 4 || plot.Height < 4)
				return;

			using (Brush background = new SolidBrush(m_plotBackgroundColor))
				g.FillRectangle(background, plot);
			List<KeyValuePair<double, bool>> yTicks = Painter.Ticks(yMin, yMax, m_yAxis.MajorTickCount, m_yAxis.MinorTickCount);
			List<KeyValuePair<double, bool>> xTicks = Painter.Ticks(xMin, xMax, m_xAxis.MajorTickCount, m_xAxis.MinorTickCount);
			// Minor lines are drawn before major ones so that major lines lie on top.
			DrawGrid(g, m_minorGrid, false, plot, xTicks, xMin, xMax, yTicks, yMin, yMax);
			DrawGrid(g, m_majorGrid, true, plot, xTicks, xMin, xMax, yTicks, yMin, yMax);
			g.DrawRectangle(SystemPens.ControlDark, plot.X, plot.Y, plot.Width - 1, plot.Height - 1);

			foreach (KeyValuePair<double, bool> tick in yTicks)
			{
				// The y mapping is inverted: yMin lands on the bottom pixel row and yMax on the
				// top row.
				float y = Painter.Map(tick.Key, yMin, yMax, plot.Bottom - 1, plot.Top);
				// The label box ends 5 px left of the plot, is twice the plot's height tall and is
				// centred on the tick, so far-aligned, vertically centred text sits beside the
				// tick.
				DrawTick(g, m_yAxis, tick, new PointF(plot.Left - 1, y), new SizeF(-4, 0),
					new RectangleF(0, y - plot.Height, plot.Left - 5, 2 * plot.Height), StringAlignment.Far);
			}
			foreach (KeyValuePair<double, bool> tick in xTicks)
			{
				float x = Painter.Map(tick.Key, xMin, xMax, plot.Left, plot.Right - 1);
				DrawTick(g, m_xAxis, tick, new PointF(x, plot.Bottom), new SizeF(0, 4),
					new RectangleF(x - plot.Width, plot.Bottom + 4, 2 * plot.Width, xLabel.Height), StringAlignment.Center);
			}

			DrawPoints(g, plot, xMin, xMax, yMin, yMax);
		}

		private static Size Measure(Graphics g, ScrollableAxis axis, double value)
		{
			return Size.Ceiling(g.MeasureString(axis.Label(value), axis.LabelFont));
		}

		private void DrawGrid(Graphics g, Grid grid, bool major, Rectangle plot, List<KeyValuePair<double, bool>> xTicks,
			double xMin, double xMax, List<KeyValuePair<double, bool>> yTicks, double yMin, double yMax)
		{
			if (grid == null || !grid.Visible)
				return;
			using (Pen pen = new Pen(grid.Color))
			{
				pen.DashStyle = grid.DashStyle;
				foreach (KeyValuePair<double, bool> tick in xTicks)
					if (tick.Value == major)
					{
						float x = Painter.Map(tick.Key, xMin, xMax, plot.Left, plot.Right - 1);
						g.DrawLine(pen, x, plot.Top, x, plot.Bottom - 1);
					}
				foreach (KeyValuePair<double, bool> tick in yTicks)
					if (tick.Value == major)
					{
						float y = Painter.Map(tick.Key, yMin, yMax, plot.Bottom - 1, plot.Top);
						g.DrawLine(pen, plot.Left, y, plot.Right - 1, y);
					}
			}
		}

		/// <summary>
		/// A tick mark at the edge of the plot and, for a major tick, its label.
		/// </summary>
		private void DrawTick(Graphics g, ScrollableAxis axis, KeyValuePair<double, bool> tick, PointF at, SizeF length,
			RectangleF labelRect, StringAlignment alignment)
		{
			// Minor ticks are half as long as major ones: 2 px against 4 px.
			float scale = tick.Value ? 1f : 0.5f;
			using (Pen pen = new Pen(tick.Value ? axis.MajorTickColor : axis.MinorTickColor))
				g.DrawLine(pen, at.X, at.Y, at.X + length.Width * scale, at.Y + length.Height * scale);
			if (!tick.Value)
				return;
			// x labels show the sample number times StepSize; y labels show the value itself.
			double value = axis == m_xAxis ? tick.Key * m_nStepSize : tick.Key;
			using (Brush brush = new SolidBrush(axis.LabelColor))
			using (StringFormat format = new StringFormat())
			{
				format.Alignment = alignment;
				format.LineAlignment = axis == m_xAxis ? StringAlignment.Near : StringAlignment.Center;
				g.DrawString(axis.Label(value), axis.LabelFont, brush, labelRect, format);
			}
		}

		private void DrawPoints(Graphics g, Rectangle plot, double xMin, double xMax, double yMin, double yMax)
		{
			Plot look = m_plots != null && m_plots.Length > 0 ? m_plots[0] : null;
			// How many kept points fall in the window. At 250 samples with DisplaySize 100, xMin
			// is 150: a buffer of 1000 gives 100 points, and a buffer of 50 gives 50, drawn from
			// sample 200 to 249.
			int shown = (int)Math.Min(m_points.Count, m_lSampleCount - (long)xMin);
			if (look == null || !look.Visible || shown < 1)
				return;
			PointF[] points = new PointF[shown];
			for (int i = 0; i < shown; i++)
			{
				double value = m_points[m_points.Count - shown + i];
				// Point i is sample number m_lSampleCount - shown + i, so the newest point sits at
				// xMax once the window is full.
				points[i] = new PointF(Painter.Map(m_lSampleCount - shown + i, xMin, xMax, plot.Left, plot.Right - 1),
					Painter.Map(value, yMin, yMax, plot.Bottom - 1, plot.Top));
			}
			// Clipping keeps values outside the y range, and wide pens, from painting over the
			// axes; saving the state lets the clip be undone afterwards.
			GraphicsState state = g.Save();
			g.SetClip(plot);
			using (Pen pen = new Pen(look.Color, Math.Max(1, look.Width)))
			{
				pen.DashStyle = look.DashStyle;
				// DrawLines needs at least two points, so a single sample is drawn as a small
				// square.
				if (shown > 1)
					g.DrawLines(pen, points);
				else
					g.DrawRectangle(pen, points[0].X - 1, points[0].Y - 1, 2, 2);
			}
			g.Restore(state);
		}

		#endregion
	}
}
