namespace TalroRix.VI
{
	using System;
	using System.Drawing;
	using System.Windows.Forms;

	/// <summary>
	/// An on/off switch. A click, when the switch is enabled, flips OutputValue, raises Click and
	/// runs the block (PostRunBlock, then DataReady with OutputValue). InputValue sets the state.
	/// It draws the lever, OnText or OffText and the caption.
	/// </summary>
	public class ToggleSwitch : Instrument
	{
		private bool m_bOn;
		private Caption m_caption = new Caption(false, CaptionPlacement.Top, "", System.Windows.Forms.Control.DefaultFont, Color.Black, TextDisplayStyle.Text);
		private TextDisplay m_onText = new TextDisplay(true, "ON", System.Windows.Forms.Control.DefaultFont, Color.Green, TextDisplayStyle.Text);
		private TextDisplay m_offText = new TextDisplay(true, "OFF", System.Windows.Forms.Control.DefaultFont, Color.Red, TextDisplayStyle.Text);
		private Color m_switchColor = Color.Gray;

		#region Constructors

		public ToggleSwitch()
		{
			// Each click is a click: two quick ones flip the switch twice.
			SetStyle(ControlStyles.StandardDoubleClick, false);
			AddPin("InputValue", PinType.DataIn, PinGroup.None);
			AddPin("OutputValue", PinType.DataOut, 1);
		}

		#endregion

		#region Properties

		protected override Size DefaultSize
		{
			get { return new Size(48, 48); }
		}

		/// <summary>
		/// Sets the state and runs the block.
		/// </summary>
		public bool InputValue
		{
			get { return m_bOn; }
			set
			{
				m_bOn = value;
				Invalidate();
				RunFrom("InputValue");
			}
		}

		/// <summary>
		/// The state: true when on.
		/// </summary>
		public bool OutputValue
		{
			get { return m_bOn; }
		}

		public Caption Caption
		{
			get { return m_caption; }
			set { m_caption = value; Invalidate(); }
		}

		public TextDisplay OnText
		{
			get { return m_onText; }
			set { m_onText = value; Invalidate(); }
		}

		public TextDisplay OffText
		{
			get { return m_offText; }
			set { m_offText = value; Invalidate(); }
		}

		/// <summary>
		/// The colour of the lever.
		/// </summary>
		public Color SwitchColor
		{
			get { return m_switchColor; }
			set { m_switchColor = value; Invalidate(); }
		}

		#endregion

		#region Clicking and drawing

		protected override void OnClick(EventArgs e)
		{
			if (!Enabled)
				return;
			m_bOn = !m_bOn;
			Invalidate();
			base.OnClick(e);
			Operate();
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			Graphics g = e.Graphics;
			Rectangle area = DrawFrame(g);

			// The state text has the whole width below; the caption then takes its place above or
			// at the left of the lever.
			TextDisplay state = m_bOn ? m_onText : m_offText;
			if (state != null && state.Visible)
				state.Draw(g, state.Text, Painter.Take(ref area, Painter.Side.Bottom, state.Measure(g, state.Text).Height),
					StringAlignment.Center);
			m_caption.DrawIn(g, ref area);

			// The slot keeps the proportions of a switch, centred in what is left.
			bool across = area.Width >= area.Height;
			int length = Math.Min(across ? area.Width : area.Height, 2 * Math.Min(area.Width, area.Height));
			int thickness = Math.Max(4, Math.Min(across ? area.Height : area.Width, length / 2));
			Size size = across ? new Size(length, thickness) : new Size(thickness, length);
			Rectangle slot = new Rectangle(area.X + (area.Width - size.Width) / 2, area.Y + (area.Height - size.Height) / 2,
				size.Width, size.Height);
			if (slot.Width < 4 || slot.Height < 4)
				return;
			g.FillRectangle(Enabled ? Brushes.DimGray : Brushes.DarkGray, slot);
			ControlPaint.DrawBorder3D(g, slot, Border3DStyle.Sunken);

			// The lever stands right (or up) when on, left (or down) when off.
			Rectangle lever = across
				? new Rectangle(m_bOn ? slot.Left + slot.Width / 2 : slot.Left, slot.Top, slot.Width / 2, slot.Height)
				: new Rectangle(slot.Left, m_bOn ? slot.Top : slot.Top + slot.Height / 2, slot.Width, slot.Height / 2);
			using (Brush brush = new SolidBrush(Enabled ? m_switchColor : ControlPaint.Light(m_switchColor)))
				g.FillRectangle(brush, lever);
			ControlPaint.DrawBorder3D(g, lever, Border3DStyle.Raised);
		}

		#endregion
	}
}
