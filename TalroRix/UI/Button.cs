namespace TalroRix.UI
{
	using System;
	using System.ComponentModel;
	using System.Drawing;

	/// <summary>
	/// A push button. A click, or PerformClick, raises Click and runs the block: PostRunBlock, then
	/// DataReady with Value.
	/// </summary>
	public class Button : ControlBlock
	{
		private readonly System.Windows.Forms.Button m_button = new System.Windows.Forms.Button();
		private bool m_bValue = true;

		#region Constructors

		public Button()
		{
			m_button.Dock = System.Windows.Forms.DockStyle.Fill;
			m_button.Click += delegate { PerformClick(); };
			Controls.Add(m_button);
			AddPin("Value", PinType.DataOut, 1);
		}

		#endregion

		#region Properties

		protected override Size DefaultSize
		{
			get { return new Size(75, 23); }
		}

		/// <summary>
		/// What each click sends.
		/// </summary>
		public bool Value
		{
			get { return m_bValue; }
			set { m_bValue = value; }
		}

		[Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public override string Text
		{
			get { return m_button.Text; }
			set { m_button.Text = value; }
		}

		#endregion

		/// <summary>
		/// Clicks the button from code. Unlike a Windows Forms button it does not ask whether the
		/// button can take the focus, so it works while the button is covered or hidden; only a
		/// disabled button ignores it.
		/// </summary>
		public void PerformClick()
		{
			if (!Enabled)
				return;
			OnClick(EventArgs.Empty);
			Operate();
		}
	}
}
