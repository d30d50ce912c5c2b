/*
 * Keeps the last Value and repaints on each change: the setter stores it and calls RunFrom, and
 * RunBlock only invalidates, so OnPaint draws whatever m_dValue holds. OnPaint lays the face out
 * by cutting strips off one rectangle in a fixed order: frame, caption, the value text on the
 * right, then label and tick strips along the bottom, leaving the bar track. The alarm and tick
 * colours are read only at paint time, which is why each of their setters invalidates.
 */
namespace TalroRix.VI
{
	using System;
	using System.Drawing;
	using System.Windows.Forms;

	/// <summary>
	/// Draws Value as a horizontal bar between MinValue and MaxValue, over a scale of major and
	/// minor ticks with labels, with the caption and the value as a number where they are
	/// visible. With an alarm enabled, a value at or past its limit draws the bar in the alarm's
	/// colour. Value is a wire sink: each new value, and each ControlIn, runs the block, which
	/// repaints it.
	/// </summary>
	public class BarMeter : ScaleInstrument
	{
		/// <summary>
		/// Not clamped here. OnPaint clamps it to MinValue..MaxValue only for the bar length, while
		/// the number display shows it as set.
		/// </summary>
		private decimal m_dValue;
		private Color m_barColor = Color.Red;
		private Color m_highAlarmColor = Color.Red;
		private bool m_bHighAlarmEnable;
		private decimal m_dHighAlarmValue = 75;
		private Color m_lowAlarmColor = Color.Lime;
		private bool m_bLowAlarmEnable;
		private decimal m_dLowAlarmValue = 25;
		private Color m_majorTickColor = Color.Black;
		private Color m_minorTickColor = Color.Black;
		private Color m_tickLabelColor = Color.Black;

		#region Constructors

		public BarMeter()
		{
			AddPin("Value", PinType.DataIn, PinGroup.None);
		}

		#endregion

		#region Properties

		protected override Size DefaultSize
		{
			get { return new Size(232, 56); }
		}

		public decimal Value
		{
			get { return m_dValue; }
			set
			{
				m_dValue = value;
				RunFrom("Value");
			}
		}

		public Color BarColor
		{
			get { return m_barColor; }
			set { m_barColor = value; Invalidate(); }
		}

		public Color HighAlarmColor
		{
			get { return m_highAlarmColor; }
			set { m_highAlarmColor = value; Invalidate(); }
		}

		public bool HighAlarmEnable
		{
			get { return m_bHighAlarmEnable; }
			set { m_bHighAlarmEnable = value; Invalidate(); }
		}

		public decimal HighAlarmValue
		{
			get { return m_dHighAlarmValue; }
			set { m_dHighAlarmValue = value; Invalidate(); }
		}

		public Color LowAlarmColor
		{
			get { return m_lowAlarmColor; }
			set { m_lowAlarmColor = value; Invalidate(); }
		}

		public bool LowAlarmEnable
		{
			get { return m_bLowAlarmEnable; }
			set { m_bLowAlarmEnable = value; Invalidate(); }
		}

		public decimal LowAlarmValue
		{
			get { return m_dLowAlarmValue; }
			set { m_dLowAlarmValue = value; Invalidate(); }
		}

		public Color MajorTickColor
		{
			get { return m_majorTickColor; }
			set { m_majorTickColor = value; Invalidate(); }
		}

		public Color MinorTickColor
		{
			get { return m_minorTickColor; }
			set { m_minorTickColor = value; Invalidate(); }
		}

		public Color TickLabelColor
		{
			get { return m_tickLabelColor; }
			set { m_tickLabelColor = value; Invalidate(); }
		}

		#endregion

		#region Run and drawing

		/// <summary>
		/// The colour the bar has now: an enabled alarm's colour when the value is at or past its
		/// limit, else BarColor.
		/// </summary>
		private Color CurrentBarColor()
		{
			// The high alarm is tested first, so it wins when both match. With the defaults 75 and
			// 25 and both alarms enabled, 80 gives HighAlarmColor, 20 gives LowAlarmColor and 50
			// gives BarColor.
			if (m_bHighAlarmEnable && m_dValue >= m_dHighAlarmValue)
				return m_highAlarmColor;
			if (m_bLowAlarmEnable && m_dValue <= m_dLowAlarmValue)
				return m_lowAlarmColor;
			return m_barColor;
		}

		protected override void RunBlock()
		{
			Invalidate();
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			Graphics g = e.Graphics;
			Rectangle area = DrawFrame(g);
			Caption.DrawIn(g, ref area);

			if (DisplayValue.Visible)
			{
				string shown = DisplayValue.Format(m_dValue);
				// The column is as wide as the wider of MaxValue's text and the current text, plus
				// 4 px. Values whose text is no wider than MaxValue's keep the column fixed while
				// the value changes.
				int width = Math.Max(DisplayValue.Measure(g, DisplayValue.Format(MaxValue)).Width,
					DisplayValue.Measure(g, shown).Width) + 4;
				DisplayValue.Draw(g, shown, Painter.Take(ref area, Painter.Side.Right, width), StringAlignment.Far);
			}

			double min = (double)MinValue;
			double max = (double)MaxValue;
			Size minLabel = Size.Ceiling(g.MeasureString(Label(min), LabelFont));
			Size maxLabel = Size.Ceiling(g.MeasureString(Label(max), LabelFont));
			Rectangle labels = Painter.Take(ref area, Painter.Side.Bottom, Math.Max(minLabel.Height, maxLabel.Height));
			Rectangle ticks = Painter.Take(ref area, Painter.Side.Bottom, 7);
			// End labels are centred on the track ends, so the track is inset by half the wider
			// label plus 1. Labels 20 and 30 px wide give an inset of 16 px on each side.
			int pad = Math.Max(minLabel.Width, maxLabel.Width) / 2 + 1;
			Rectangle track = Rectangle.FromLTRB(area.Left + pad, area.Top, area.Right - pad, area.Bottom);
			// Too small to draw a track; the frame, caption and value text are already painted.
			if (track.Width <= 4 || track.Height <= 4)
				return;

			g.FillRectangle(SystemBrushes.Window, track);
			ControlPaint.DrawBorder3D(g, track, Border3DStyle.SunkenOuter);
			Rectangle inner = Rectangle.Inflate(track, -1, -1);
			// The value is clamped before mapping, so the bar never leaves the track. With a scale
			// of 0..100 and inner running from 10 to 210, a value of 25 gives a right edge at 60,
			// and 150 is held at 210.
			float right = Painter.Map(Math.Max(min, Math.Min(max, (double)m_dValue)), min, max, inner.Left, inner.Right);
			using (Brush bar = new SolidBrush(CurrentBarColor()))
				g.FillRectangle(bar, inner.Left, inner.Top, right - inner.Left, inner.Height);

			using (Pen major = new Pen(m_majorTickColor))
			using (Pen minor = new Pen(m_minorTickColor))
			using (Brush text = new SolidBrush(m_tickLabelColor))
			using (StringFormat centred = new StringFormat())
			{
				centred.Alignment = StringAlignment.Center;
				// Ticks returns an empty list when MaxValue is not above MinValue, so no scale is
				// drawn then.
				foreach (System.Collections.Generic.KeyValuePair<double, bool> tick in Painter.Ticks(min, max, MajorTickCount, MinorTickCount))
				{
					float x = Painter.Map(tick.Key, min, max, inner.Left, inner.Right - 1);
					// Major ticks are 6 px long and minor ticks 3 px, inside the 7 px strip taken
					// above; only major ticks get a label.
					g.DrawLine(tick.Value ? major : minor, x, ticks.Top, x, ticks.Top + (tick.Value ? 6 : 3));
					if (tick.Value)
						g.DrawString(Label(tick.Key), LabelFont, text, x, labels.Top, centred);
				}
			}
		}

		#endregion
	}
}
