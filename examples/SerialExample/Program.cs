namespace SerialExample
{
	using System;
	using System.Windows.Forms;
	using TalreTor;
	using TalroRix;

	/// <summary>
	/// The program's serial chain: SerialOpen1 -> SerialOut1 -> SerialIn1 -> SerialClose1, each run
	/// started by the ControlOut of the one before, with the program's settings for COM1.
	/// </summary>
	public class SerialForm : Form
	{
		public SerialOpen SerialOpen1 = new SerialOpen();
		public SerialOut SerialOut1 = new SerialOut();
		public SerialIn SerialIn1 = new SerialIn();
		public SerialClose SerialClose1 = new SerialClose();
		public ErrorCatcher ErrorCatcher1 = new ErrorCatcher();
		public Wire Wire4 = Join("SerialOpen1", "SerialOut1", PinGroup.ControlOut);
		public Wire Wire5 = Join("SerialOut1", "SerialIn1", 16);
		public Wire Wire6 = Join("SerialIn1", "SerialClose1", 16);

		public SerialForm()
		{
			Name = "Form1";
			SerialOpen1.ControlName = "SerialOpen1";
			SerialOut1.ControlName = "SerialOut1";
			SerialIn1.ControlName = "SerialIn1";
			SerialClose1.ControlName = "SerialClose1";
			SerialOpen1.ReadTimeOut = 500;
			SerialOpen1.WriteTimeOut = 500;
			SerialOpen1.DataBits = DataBitsValues.Databit8;
			SerialOpen1.FlowControl = FlowControlValues.HARDWARE;
			SerialOpen1.Parity = ParityValues.Odd;
			SerialOpen1.StopBits = StopBitsValues.OneStopBit;
			foreach (SerialIn block in new SerialIn[] { SerialOut1, SerialIn1 })
			{
				block.DataBits = SerialOpen1.DataBits;
				block.FlowControl = SerialOpen1.FlowControl;
				block.Parity = SerialOpen1.Parity;
				block.StopBits = SerialOpen1.StopBits;
				block.ResponseFormat = ResponseFormatValues.Strings;
				block.TerminatorType = TerminatorTypeValues.ETX;
			}
			SerialIn1.ResponseLength = 50;
			SerialIn1.ReadTimeOut = 500;
		}

		/// <summary>
		/// A control signal: the source's ControlOut into the sink's ControlIn.
		/// </summary>
		private static Wire Join(string source, string sink, int group)
		{
			Wire wire = new Wire();
			wire.Source = "Form1." + source;
			wire.TriggerEvent = "ControlOut";
			wire.Sink = "Form1." + sink;
			wire.SinkProperty = "ControlIn";
			wire.SourceGroup = group;
			return wire;
		}
	}

	public class Program
	{
		/// <summary>
		/// SerialExample &lt;query&gt;: sends the query to COM1 (the device path in TALRETOR_COM1) and
		/// prints the ETX-ended reply, or the blocks' errors as the form's ErrorCatcher shows them.
		/// </summary>
		public static int Main(string[] args)
		{
			if (args.Length != 1)
			{
				Console.WriteLine("usage: SerialExample <query>   (e.g. A1; COM1 is the path in TALRETOR_COM1)");
				return 1;
			}
			SerialForm form = new SerialForm();
			bool replied = false;
			form.SerialIn1.DataReady += delegate { replied = true; Console.WriteLine("reply: " + form.SerialIn1.Response); };
			form.ErrorCatcher1.TextChanged += delegate { Console.WriteLine("ErrorCatcher1: " + form.ErrorCatcher1.LastError); };
			Diagram.Initialize(form);

			// What the program's TextBox2 and Button1 wires do: the query into OutputString, then a run of SerialOpen1.
			form.SerialOut1.OutputString = args[0];
			form.SerialOpen1.Operate();
			Console.WriteLine("done");
			return replied ? 0 : 1;
		}
	}
}
