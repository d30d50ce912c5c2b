namespace SysExample
{
	using System;
	using System.Globalization;
	using System.Linq;
	using System.Windows.Forms;
	using TalroRix;
	using TalroRix.Sys;

	/// <summary>
	/// A form wiring three system blocks: DateTime1 writes the time in a custom format, WriteFile1
	/// appends it to a file, and ReadFile1 reads back the new lines, split at ";". Each block runs on
	/// the ControlOut of the one before, as the program's wires do; Beeper1 sounds once the line is
	/// read, through the kernel32 stand-in.
	/// </summary>
	public class SysForm : Form
	{
		public TalroRix.Sys.DateTime DateTime1 = new TalroRix.Sys.DateTime();
		public WriteFile WriteFile1 = new WriteFile();
		public ReadFile ReadFile1 = new ReadFile();
		public Beeper Beeper1 = new Beeper();
		public ErrorCatcher ErrorCatcher1 = new ErrorCatcher();
		public Wire Wire1 = new Wire { Source = "Form1.DateTime1", SourceProperty = "Value1", TriggerEvent = "DataReady",
			Sink = "Form1.WriteFile1", SinkProperty = "Value", SourceGroup = 1 };
		public Wire Wire2 = new Wire { Source = "Form1.DateTime1", SourceProperty = "", TriggerEvent = "ControlOut",
			Sink = "Form1.WriteFile1", SinkProperty = "ControlIn", SourceGroup = PinGroup.ControlOut };
		public Wire Wire3 = new Wire { Source = "Form1.WriteFile1", SourceProperty = "", TriggerEvent = "ControlOut",
			Sink = "Form1.ReadFile1", SinkProperty = "ControlIn", SourceGroup = PinGroup.ControlOut };
		public Wire Wire4 = new Wire { Source = "Form1.ReadFile1", SourceProperty = "", TriggerEvent = "DataReady",
			Sink = "Form1.Beeper1", SinkProperty = "ControlIn", SourceGroup = 1 };

		public SysForm()
		{
			DateTime1.ControlName = "DateTime1";
			WriteFile1.ControlName = "WriteFile1";
			ReadFile1.ControlName = "ReadFile1";
			Beeper1.ControlName = "Beeper1";
			DateTime1.Format1 = FORMAT_TYPE.CustomFormat;
			ReadFile1.Delimiter = ";";
			// Reading to the end closes the file, so WriteFile1 may append again; the next run
			// reads on from the line count reached.
			ReadFile1.LinesToRead = 0;
			Beeper1.Duration = 100;
		}
	}

	public class Program
	{
		/// <summary>
		/// SysExample &lt;file&gt; &lt;format&gt; [count]: writes the time count times (default 2) to
		/// file in the custom date format and prints what is read back each time. An error of a block is
		/// printed as the form's ErrorCatcher shows it.
		/// </summary>
		public static int Main(string[] args)
		{
			int count = 2;
			if (args.Length < 2 || args.Length > 3 || (args.Length == 3 && !int.TryParse(args[2], out count)))
			{
				Console.WriteLine("usage: SysExample <file> <format> [count]");
				return 1;
			}

			SysForm form = new SysForm();
			form.DateTime1.CustomFormat1 = args[1];
			form.WriteFile1.FileName = args[0];
			form.ReadFile1.FileName = args[0];
			form.ReadFile1.DataReady += delegate { Print("ReadFile1.Value", form.ReadFile1.Value); };
			form.Beeper1.PostRunBlock += delegate { Console.WriteLine("Beeper1: " + form.Beeper1.Frequency + " Hz, " + form.Beeper1.Duration + " ms"); };
			form.ErrorCatcher1.TextChanged += delegate { Console.WriteLine("ErrorCatcher1: " + form.ErrorCatcher1.LastError); };
			Diagram.Initialize(form);

			for (int i = 0; i < count; i++)
			{
				form.DateTime1.Operate();
				Console.WriteLine("WriteFile1.LineCount: " + form.WriteFile1.LineCount);
			}
			return 0;
		}

		private static void Print(string what, object value)
		{
			Array array = value as Array;
			string text = array == null ? Convert.ToString(value, CultureInfo.InvariantCulture)
				: array.GetType().Name + " " + string.Join(" ", array.Cast<object>().Select(v => Convert.ToString(v, CultureInfo.InvariantCulture)));
			Console.WriteLine(what + ": " + text);
		}
	}
}
