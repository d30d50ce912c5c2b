namespace TalroRix.VI
{
	/// <summary>
	/// The frame drawn around an instrument.
	/// </summary>
	public enum Border
	{
		None,
		Raised,
		Lowered,
		Sunken,
		Rectangle3d
	}

	/// <summary>
	/// Where a caption stands: above and centred, above at the left, or at the left side.
	/// </summary>
	public enum CaptionPlacement
	{
		Center,
		Left,
		Top
	}

	/// <summary>
	/// How a text is drawn: Bold in a bold font, Engineering (numbers) with an exponent that is a
	/// multiple of three, Text and Normal as they are.
	/// </summary>
	public enum TextDisplayStyle
	{
		Text,
		Normal,
		Bold,
		Engineering
	}

	/// <summary>
	/// The kind of surface an instrument has.
	/// </summary>
	public enum ControlSurface
	{
		Writeable,
		Analog,
		Enabled,
		Face,
		Panel
	}

	/// <summary>
	/// How a chart fits its y axis to the data: None keeps the axis range.
	/// </summary>
	public enum AutoScale
	{
		None
	}

	/// <summary>
	/// Where an axis of a chart is placed.
	/// </summary>
	public enum AxisPlacement
	{
		Horizontal,
		Left,
		Auto,
		Manual
	}

	/// <summary>
	/// How a knob turns: Discrete moves in steps of StepSize.
	/// </summary>
	public enum Movement
	{
		Discrete
	}
}
