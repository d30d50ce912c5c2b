namespace TalroRix.Sys
{
	/// <summary>
	/// How DateTime writes the time; the order is that of DateTimePpg's lists, which are cast from
	/// their SelectedIndex.
	/// </summary>
	public enum FORMAT_TYPE
	{
		NumericDateTime = 0,
		StdDateTime,
		LongDateTime,
		StdDateOnly,
		LongDateOnly,
		TimeOnly,
		CustomFormat
	}

	/// <summary>
	/// When WriteFile replaces an existing file; NoReplace appends.
	/// </summary>
	public enum REPLACE_OPTIONS
	{
		NoReplace = 0,
		ReplaceOnStart,
		ReplaceEveryWrite
	}
}
