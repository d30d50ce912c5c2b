namespace TalroRix.VI
{
	using System.Drawing;

	/// <summary>
	/// A knob: it holds its value, face colour and how it moves.
	/// </summary>
	public class Knob : ScaleInstrument
	{
		private Color m_faceColor = SystemColors.Control;
		private decimal m_dInputValue;
		private Movement m_movement = Movement.Discrete;
		private decimal m_dStepSize = 1;

		public Color FaceColor
		{
			get { return m_faceColor; }
			set { m_faceColor = value; }
		}

		/// <summary>
		/// The position of the knob.
		/// </summary>
		public decimal InputValue
		{
			get { return m_dInputValue; }
			set { m_dInputValue = value; }
		}

		public Movement Movement
		{
			get { return m_movement; }
			set { m_movement = value; }
		}

		public decimal StepSize
		{
			get { return m_dStepSize; }
			set { m_dStepSize = value; }
		}
	}
}
