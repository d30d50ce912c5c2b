namespace TalroRix.UI
{
	using System;
	using System.Windows.Forms;

	/// <summary>
	/// What the framework's controls share: the DataReady event, raised with group 1 by each run,
	/// and the way a control that its user or code drives runs itself.
	/// </summary>
	public abstract class ControlBlock : TalroRix.UserControl
	{
		#region Constructors

		protected ControlBlock()
		{
			SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint
				| ControlStyles.ResizeRedraw, true);
		}

		#endregion

		#region Events

		/// <summary>
		/// Raised by each run, after PostRunBlock; wires read the control's outputs on it.
		/// </summary>
		public event EventHandler DataReady;

		#endregion

		#region Run

		/// <summary>
		/// A control that a wire writes to runs as its pins allow (PropertySet of the pin the value
		/// came in on); one that no wire writes to runs at once.
		/// </summary>
		protected void RunFrom(string pinName)
		{
			if (((ITalroRix)this).GetIsWired())
				PropertySet(pinName);
			else
				Operate();
		}

		protected override void GenerateDataEvents()
		{
			RaiseEvent(DataReady, 1);
		}

		#endregion
	}
}
