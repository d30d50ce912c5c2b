namespace TalroRix.UI
{
	using System;
	using System.Drawing;
	using System.Windows.Forms;

	/// <summary>
	/// A one-line text box as a block (UI.TextBox and UI.NumericText). What the user types is
	/// committed when Enter is pressed and, with OutputOnLostFocus, when the box loses the focus.
	/// </summary>
	public abstract class TextEntry : ControlBlock
	{
		protected readonly System.Windows.Forms.TextBox m_box = new System.Windows.Forms.TextBox();
		private bool m_bOutputOnLostFocus;
		private bool m_bSelectAllOnFocus;
		private bool m_bTabOnEnter;

		#region Constructors

		protected TextEntry()
		{
			m_box.Dock = DockStyle.Fill;
			m_box.KeyDown += new KeyEventHandler(OnBoxKeyDown);
			m_box.Enter += delegate { if (m_bSelectAllOnFocus) m_box.SelectAll(); };
			m_box.Leave += delegate { if (m_bOutputOnLostFocus) Commit(); };
			Controls.Add(m_box);
		}

		#endregion

		#region Properties

		protected override Size DefaultSize
		{
			get { return new Size(100, 20); }
		}

		/// <summary>
		/// Commits the typed text when the box loses the focus, not only on Enter.
		/// </summary>
		public bool OutputOnLostFocus
		{
			get { return m_bOutputOnLostFocus; }
			set { m_bOutputOnLostFocus = value; }
		}

		/// <summary>
		/// Selects the whole text when the box gets the focus.
		/// </summary>
		public bool SelectAllOnFocus
		{
			get { return m_bSelectAllOnFocus; }
			set { m_bSelectAllOnFocus = value; }
		}

		/// <summary>
		/// Moves the focus to the next control after Enter has committed the text.
		/// </summary>
		public bool TabOnEnter
		{
			get { return m_bTabOnEnter; }
			set { m_bTabOnEnter = value; }
		}

		#endregion

		#region Typing

		/// <summary>
		/// Takes the text the user typed as the control's input.
		/// </summary>
		protected abstract void Commit();

		private void OnBoxKeyDown(object sender, KeyEventArgs e)
		{
			if (e.KeyCode != Keys.Enter)
				return;
			e.SuppressKeyPress = true;
			Commit();
			if (m_bTabOnEnter && Parent != null)
				Parent.SelectNextControl(this, true, true, true, true);
		}

		#endregion
	}
}
