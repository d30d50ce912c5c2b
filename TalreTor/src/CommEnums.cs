/*
 * Enumerations of serial-port settings; each member's value is its declaration position, so
 * Baud9600 is 0 rather than 9600.
 */
using System;

namespace TalreTor
{
	public enum BaudValues
	{
		Baud9600,
		Baud1200,
		Baud2400,
		Baud4800,
		Baud19200,
		Baud38400,
		Baud57600,
		Baud115200
	}

	public enum DataBitsValues
	{
		Eight,
		Four,
		Five,
		Six,
		Seven,
		Databit8 = Eight
	}

	public enum FlowControlValues
	{
		None,
		/// <summary>
		/// Win32Comm.Open casts HARDWARE (1) and XONXOFF (2) to byte to choose flow-control flags.
		/// </summary>
		HARDWARE,
		XONXOFF
	}

	public enum ParityValues
	{
		None,
		Odd,
		Even,
		Mask,
		Space
	}

	public enum ResponseFormatValues
	{
		String,
		ByteArray,
		Strings = String
	}

	public enum StopBitsValues
	{
		One,
		OneAndAHalf,
		Two,
		OneStopBit = One
	}

	public enum TerminatorTypeValues
	{
		None,
		CR,
		LF,
		CRLF,
		NULL,
		FormFeed,
		ETX
	}
}
