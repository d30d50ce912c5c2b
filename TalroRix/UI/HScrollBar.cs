namespace TalroRix.UI
{
	/// <summary>
	/// A horizontal scroll bar block; it holds the value and the drag setting it is given.
	/// </summary>
	public class HScrollBar : ControlBlock
	{
		private int m_nInputValue;
		private bool m_bOutputOnDrag;

		/// <summary>
		/// The position of the bar.
		/// </summary>
		public int InputValue
		{
			get { return m_nInputValue; }
			set { m_nInputValue = value; }
		}

		/// <summary>
		/// Whether the bar sends its value while it is dragged, not only when it is let go.
		/// </summary>
		public bool OutputOnDrag
		{
			get { return m_bOutputOnDrag; }
			set { m_bOutputOnDrag = value; }
		}
	}
}
