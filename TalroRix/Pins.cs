namespace TalroRix
{
	/// <summary>
	/// The kinds of pin. The names after the canonical ones are the other names blocks use; each
	/// stands for the canonical kind it equals.
	/// </summary>
	public enum PinType
	{
		NotAPin,
		ControlIn,
		DataIn,
		/// <summary>A required setting: it validates and pretriggers without itself causing a run.</summary>
		ClassIn,
		/// <summary>A write-only action, invoked after a run; it never holds a run back.</summary>
		ActionIn,
		RedirectIn,
		DataOut,
		ControlOut,

		In = DataIn,
		Input = DataIn,
		String = DataIn,
		StringIn = DataIn,
		Double = DataIn,
		InputEx = ClassIn,
		Object = ClassIn,
		Action = ActionIn,
		Trigger = ActionIn,
		CIn = ActionIn,
		Output = DataOut,
		StringOut = DataOut,
		CInOut = DataOut,
		Variant = DataOut
	}

	/// <summary>
	/// Pin group numbers: a block's event marks the pins of its group valid, and wires follow one
	/// group of their source.
	/// </summary>
	public class PinGroup
	{
		public const int All = -1;
		public const int None = 0;
		public const int Input = 1;
		public const int Input1 = 1;
		public const int Output = 1;
		public const int Status = 998;
		public const int ControlOut = 999;
	}

	/// <summary>
	/// The group a data event is raised with.
	/// </summary>
	public class RunStyle
	{
		public const int Normal = 1;
		public const int Always = 1;
	}

	/// <summary>
	/// Names of the pins every block has; they are also its property and event names.
	/// </summary>
	public class PinNames
	{
		public const string ControlIn = "ControlIn";
		public const string ControlOut = "ControlOut";
	}

	/// <summary>
	/// One pin of a block: its name, kind, group and state.
	/// </summary>
	public class TalroRixPin
	{
		private string m_strName;
		private PinType m_type;
		private bool m_bValid;
		private bool m_bActionPending;
		private int m_nGroupNumber;

		public TalroRixPin(string name, PinType type, bool valid, int groupNumber)
		{
			m_strName = name;
			m_type = type;
			m_bValid = valid;
			m_nGroupNumber = groupNumber;
		}

		public string Name
		{
			get { return m_strName; }
		}

		public PinType Type
		{
			get { return m_type; }
		}

		public bool Valid
		{
			get { return m_bValid; }
			set { m_bValid = value; }
		}

		public bool ActionPending
		{
			get { return m_bActionPending; }
			set { m_bActionPending = value; }
		}

		public int GroupNumber
		{
			get { return m_nGroupNumber; }
		}

		public bool IsInputPin()
		{
			return m_type == PinType.ControlIn || m_type == PinType.DataIn || m_type == PinType.ClassIn
				|| m_type == PinType.ActionIn || m_type == PinType.RedirectIn;
		}
	}
}
