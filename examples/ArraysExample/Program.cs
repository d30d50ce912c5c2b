namespace ArraysExample
{
	using System;
	using System.Globalization;
	using System.Linq;
	using System.Windows.Forms;
	using TalroRix;
	using TalroRix.Arrays;

	/// <summary>
	/// A form wiring four array blocks: AppendArray1 hands the numbers to GetElement1, GetIndex1 and
	/// SubArray1; GetElement1 hands its element to GetIndex1 as the value to find. Diagram.Initialize
	/// joins them once the program has hooked its own handlers, so those print first.
	/// </summary>
	public class ArraysForm : Form
	{
		public AppendArray AppendArray1 = new AppendArray();
		public GetElement GetElement1 = new GetElement();
		public GetIndex GetIndex1 = new GetIndex();
		public SubArray SubArray1 = new SubArray();
		public ErrorCatcher ErrorCatcher1 = new ErrorCatcher();
		public Wire Wire1 = Join("AppendArray1", "OutputArray", "DataReady", "GetElement1", "Array", 1);
		public Wire Wire2 = Join("AppendArray1", "OutputArray", "DataReady", "GetIndex1", "InputArray", 1);
		public Wire Wire3 = Join("AppendArray1", "OutputArray", "DataReady", "SubArray1", "InputArray", 1);
		public Wire Wire4 = Join("AppendArray1", "", "ControlOut", "GetElement1", "ControlIn", PinGroup.ControlOut);
		public Wire Wire5 = Join("AppendArray1", "", "ControlOut", "SubArray1", "ControlIn", PinGroup.ControlOut);
		public Wire Wire6 = Join("GetElement1", "Element", "DataReady", "GetIndex1", "SearchValue", 1);
		public Wire Wire7 = Join("GetElement1", "", "DataReady", "GetIndex1", "ControlIn", 1);

		public ArraysForm()
		{
			AppendArray1.ControlName = "AppendArray1";
			GetElement1.ControlName = "GetElement1";
			GetIndex1.ControlName = "GetIndex1";
			SubArray1.ControlName = "SubArray1";
		}

		private static Wire Join(string source, string sourceProperty, string trigger, string sink, string sinkProperty, int group)
		{
			Wire wire = new Wire();
			wire.Source = "Form1." + source;
			wire.SourceProperty = sourceProperty;
			wire.TriggerEvent = trigger;
			wire.Sink = "Form1." + sink;
			wire.SinkProperty = sinkProperty;
			wire.SourceGroup = group;
			return wire;
		}
	}

	public class Program
	{
		/// <summary>
		/// ArraysExample &lt;index&gt; &lt;number&gt;...: prints the numbers, the one at index, where that
		/// value first stands, and the numbers 0 to index. An error of a block is printed as the form's
		/// ErrorCatcher shows it.
		/// </summary>
		public static int Main(string[] args)
		{
			double[] numbers;
			int index;
			try
			{
				index = int.Parse(args[0], CultureInfo.InvariantCulture);
				numbers = args.Skip(1).Select(a => double.Parse(a, CultureInfo.InvariantCulture)).ToArray();
			}
			catch (Exception)
			{
				Console.WriteLine("usage: ArraysExample <index> <number>...");
				return 1;
			}

			ArraysForm form = new ArraysForm();
			form.AppendArray1.DataReady += delegate { Print("AppendArray1.OutputArray", form.AppendArray1.OutputArray); };
			form.GetElement1.DataReady += delegate { Print("GetElement1.Element", form.GetElement1.Element); };
			form.GetIndex1.DataReady += delegate { Print("GetIndex1.Index", form.GetIndex1.Index); };
			form.GetIndex1.NotFoundReady += delegate { Print("GetIndex1.NotFound", form.GetIndex1.NotFound); };
			form.SubArray1.DataReady += delegate { Print("SubArray1.OutputArray", form.SubArray1.OutputArray); };
			form.ErrorCatcher1.TextChanged += delegate { Console.WriteLine("ErrorCatcher1: " + form.ErrorCatcher1.LastError); };
			Diagram.Initialize(form);

			form.GetElement1.ArrayIndex = index;
			form.SubArray1.StartIndex = 0;
			form.SubArray1.EndIndex = index;
			form.AppendArray1.InputArray = numbers;
			form.AppendArray1.Operate();
			Console.WriteLine("done");
			return 0;
		}

		private static void Print(string what, object value)
		{
			Array array = value as Array;
			string text = array == null ? Convert.ToString(value, CultureInfo.InvariantCulture)
				: string.Join(" ", array.Cast<object>().Select(v => Convert.ToString(v, CultureInfo.InvariantCulture)));
			Console.WriteLine(what + ": " + text);
		}
	}
}
