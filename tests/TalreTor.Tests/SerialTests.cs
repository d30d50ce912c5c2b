/*
 * Exercises the serial blocks through real ports backed by local files: a class fixture starts a
 * Python script on a pseudo-terminal for COM1, makes a FIFO for COM2, reuses it for COM10, and
 * sets TALRETOR_COMn environment variables to those paths. SerialForm wires the four blocks so one
 * Button1 click runs open, write, read and close in turn through ControlOut wires. Errors reaching
 * ErrorCatcher1 are collected in order through its TextChanged event. After each test, Dispose
 * closes ports 1 to 3 through CommMgr, so a port left open does not carry into the next test.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using TalroRix;
using Xunit;

namespace TalreTor.Tests
{
	/// <summary>
	/// COM1: the device stand-in on a pseudo-terminal, answering from a replies file this fixture
	/// writes; stopped by its process id. COM2: a FIFO, which gives back what is written to it, for
	/// the terminator branches; COM10 is the same FIFO. COM3 has no setting: a port with no device.
	/// </summary>
	public class Device : IDisposable
	{
		/// <summary>
		/// The reply file holds B1 then B2; tests expect B1 for A1 and B2 for A2.
		/// </summary>
		public const string B1 = "B1-12.5;7;0;3;4;5;6;7;8;9";
		public const string B2 = "B2-1;2;3";
		private readonly string m_dir = Path.Combine(Path.GetTempPath(), "talretor-" + Guid.NewGuid().ToString("N"));
		private readonly int m_pid;

		public Device()
		{
			Directory.CreateDirectory(m_dir);
			string replies = Path.Combine(m_dir, "replies.txt");
			File.WriteAllLines(replies, new[] { B1, B2 });
			string dir = AppDomain.CurrentDomain.BaseDirectory;
			// Walks up from the test's base directory until the script is found; trimming the
			// trailing slash makes GetDirectoryName move up one level rather than only dropping
			// the slash.
			while (!File.Exists(Path.Combine(dir, "stubs/serial-device/serial-device.py")))
				dir = Path.GetDirectoryName(dir.TrimEnd('/'));
			// The found root is the working directory, so the relative script path resolves.
			Process device = Run("python3", "stubs/serial-device/serial-device.py", replies, Path.Combine(m_dir, "com1"), dir);
			// The pid is printed once the COM1 path is there.
			m_pid = int.Parse(device.StandardOutput.ReadLine());
			// Waited for so the FIFO exists before any port opens it.
			Run("mkfifo", Path.Combine(m_dir, "com2")).WaitForExit();
			Environment.SetEnvironmentVariable("TALRETOR_COM1", Path.Combine(m_dir, "com1"));
			Environment.SetEnvironmentVariable("TALRETOR_COM2", Path.Combine(m_dir, "com2"));
			// COM3 gets no path, so it is a port with no device behind it.
			Environment.SetEnvironmentVariable("TALRETOR_COM3", null);
			Environment.SetEnvironmentVariable("TALRETOR_COM10", Path.Combine(m_dir, "com2"));
		}

		public void Dispose()
		{
			// Stops the script by its process id, then removes the folder and everything in it.
			Run("kill", m_pid.ToString()).WaitForExit();
			Directory.Delete(m_dir, true);
		}

		private static Process Run(string file, string arg1, string arg2 = null, string arg3 = null, string dir = null)
		{
			// Drops null arguments and quotes the rest, so Run("kill", "42") runs kill "42".
			ProcessStartInfo start = new ProcessStartInfo(file, string.Join(" ", new[] { arg1, arg2, arg3 }.Where(a => a != null).Select(a => "\"" + a + "\"")));
			// Shell execution must be off to redirect output, which the constructor needs to read
			// the pid line.
			start.UseShellExecute = false;
			start.RedirectStandardOutput = true;
			start.WorkingDirectory = dir ?? "";
			return Process.Start(start);
		}
	}

	/// <summary>
	/// The program's serial chain, wired and set as its designer code does: TextBox2.Text into
	/// SerialOut1.OutputString, Button1 into SerialOpen1, SerialOpen1 -> SerialOut1 -> SerialIn1 ->
	/// SerialClose1 on ControlOut, SerialIn1.Response into TextBox1.
	/// </summary>
	public class SerialForm : Form
	{
		public TalroRix.UI.TextBox TextBox2 = new TalroRix.UI.TextBox();
		public TalroRix.UI.Button Button1 = new TalroRix.UI.Button();
		public SerialOpen SerialOpen1 = new SerialOpen();
		public SerialOut SerialOut1 = new SerialOut();
		public SerialIn SerialIn1 = new SerialIn();
		public SerialClose SerialClose1 = new SerialClose();
		public TalroRix.UI.TextBox TextBox1 = new TalroRix.UI.TextBox();
		public ErrorCatcher ErrorCatcher1 = new ErrorCatcher();
		public Wire Wire1 = new Wire { Source = "Form1.TextBox2", SourceProperty = "Text", TriggerEvent = "DataReady", Sink = "Form1.SerialOut1", SinkProperty = "OutputString", SourceGroup = 1 };
		public Wire Wire2 = new Wire { Source = "Form1.Button1", SourceProperty = "Value", TriggerEvent = "DataReady", Sink = "Form1.SerialOpen1", SinkProperty = "ControlIn", SourceGroup = 1 };
		public Wire Wire4 = new Wire { Source = "Form1.SerialOpen1", SourceProperty = "", TriggerEvent = "ControlOut", Sink = "Form1.SerialOut1", SinkProperty = "ControlIn", SourceGroup = 999 };
		public Wire Wire5 = new Wire { Source = "Form1.SerialOut1", SourceProperty = "", TriggerEvent = "ControlOut", Sink = "Form1.SerialIn1", SinkProperty = "ControlIn", SourceGroup = 16 };
		public Wire Wire3 = new Wire { Source = "Form1.SerialIn1", SourceProperty = "Response", TriggerEvent = "DataReady", Sink = "Form1.TextBox1", SinkProperty = "InputText", SourceGroup = 1 };
		public Wire Wire6 = new Wire { Source = "Form1.SerialIn1", SourceProperty = "", TriggerEvent = "ControlOut", Sink = "Form1.SerialClose1", SinkProperty = "ControlIn", SourceGroup = 16 };
		public readonly List<string> Errors = new List<string>();

		public SerialForm(int port)
		{
			// The wires name their ends as "Form1.<block>", so the form takes that name.
			Name = "Form1";
			// Each error message carries this name.
			SerialOpen1.ControlName = "SerialOpen1";
			SerialOut1.ControlName = "SerialOut1";
			SerialIn1.ControlName = "SerialIn1";
			SerialClose1.ControlName = "SerialClose1";
			SerialOpen1.CommPort = SerialOut1.CommPort = SerialIn1.CommPort = SerialClose1.CommPort = port;
			SerialOpen1.DataBits = SerialOut1.DataBits = SerialIn1.DataBits = DataBitsValues.Databit8;
			SerialOpen1.FlowControl = SerialOut1.FlowControl = SerialIn1.FlowControl = FlowControlValues.HARDWARE;
			SerialOpen1.Parity = SerialOut1.Parity = SerialIn1.Parity = ParityValues.Odd;
			SerialOpen1.StopBits = SerialOut1.StopBits = SerialIn1.StopBits = StopBitsValues.OneStopBit;
			// SerialOut1 gets no read timeout here; only the open and read blocks are set.
			SerialOpen1.ReadTimeOut = SerialOpen1.WriteTimeOut = SerialIn1.ReadTimeOut = 500;
			SerialOut1.ResponseFormat = SerialIn1.ResponseFormat = ResponseFormatValues.Strings;
			SerialOut1.TerminatorType = SerialIn1.TerminatorType = TerminatorTypeValues.ETX;
			SerialOut1.ResponseLength = 2;
			SerialIn1.ResponseLength = 50;
			// Each new LastError is kept, giving the full sequence of errors in order.
			ErrorCatcher1.TextChanged += delegate { Errors.Add(ErrorCatcher1.LastError); };
			Diagram.Initialize(this);
		}
	}

	public class SerialTests : IClassFixture<Device>, IDisposable
	{
		private static Win32Comm Port(int n)
		{
			// A new CommMgr on each call returns the port object for n, used to check or close its
			// open state.
			return new CommMgr().GetWin32Comm(n);
		}

		public void Dispose()
		{
			for (int n = 1; n <= 3; n++)
				Port(n).Close();
		}

		#region Jobs

		[Fact]
		public void T1_SerialOpenOpensThePortThenRaisesControlOut()
		{
			SerialForm form = new SerialForm(1);
			// With Wire4 off the chain stops after the open, so the port is still open when
			// ControlOut fires.
			form.Wire4.Enable = false;
			bool openAtControlOut = false;
			form.SerialOpen1.ControlOut += delegate { openAtControlOut = Port(1).Opened; };

			form.Button1.PerformClick();

			Assert.True(openAtControlOut);
			Assert.Equal("No Errors", form.SerialOpen1.Status);
		}

		[Fact]
		public void T2_SerialOutWritesReadsTheResponseAndClosesAfterWrite()
		{
			SerialForm form = new SerialForm(1);
			// SerialIn1 is cut off, so SerialOut1 reads the reply itself and then closes the port.
			form.Wire5.Enable = false;
			form.SerialOut1.ResponseExpected = true;
			form.SerialOut1.CloseAfterWrite = true;
			form.TextBox2.Text = "A2";

			form.Button1.PerformClick();

			Assert.Equal(2, form.SerialOut1.AmountWritten);
			Assert.Equal(Device.B2, form.SerialOut1.StringRead);
			Assert.Equal(Device.B2.Length, form.SerialOut1.AmountRead);
			Assert.False(Port(1).Opened);
			Assert.Empty(form.Errors);
		}

		[Fact]
		public void T3_TheProgramsChainBringsTheB1LineWithoutEtxQuickly()
		{
			SerialForm form = new SerialForm(1);
			form.TextBox2.Text = "A1";
			Stopwatch watch = Stopwatch.StartNew();

			form.Button1.PerformClick();

			// Finishing well under the 500 ms read timeout shows the read ended without waiting
			// the timeout out.
			Assert.True(watch.ElapsedMilliseconds < 400, watch.ElapsedMilliseconds + " ms");
			Assert.Equal(Device.B1, form.TextBox1.Text);
			Assert.Equal(Device.B1.Length, form.SerialIn1.AmountRead);
			Assert.Empty(form.Errors);
		}

		[Fact]
		public void T4_SerialCloseClosesAndClosingAPortNotOpenIsItsError()
		{
			SerialForm form = new SerialForm(1);
			form.TextBox2.Text = "A1";
			form.Button1.PerformClick();
			Assert.False(Port(1).Opened);
			Assert.Empty(form.Errors);

			// The chain's own SerialClose1 has already closed the port, so a second close is the
			// first and only error.
			form.SerialClose1.ControlIn = true;

			Assert.Equal(new[] { "1: SerialClose1: The Comm Port Can Not Be Closed" }, form.Errors);
		}

		[Fact]
		public void T5_ThePropertyPagesShowTheSettingsAndOkCopiesThemBack()
		{
			SerialForm form = new SerialForm(1);
			int shownTerminator = -1;
			Assert.True(PressOk<SerialInProp>(form.SerialIn1, page =>
			{
				// The terminator combo box shows the block's setting before any change.
				shownTerminator = page.comboBox6.SelectedIndex;
				page.numericUpDown1.Value = 4;
				page.comboBox6.SelectedIndex = (int)TerminatorTypeValues.CRLF;
				page.textBox3.Text = "700";
			}));
			Assert.Equal((int)TerminatorTypeValues.ETX, shownTerminator);
			Assert.Equal(4, form.SerialIn1.CommPort);
			Assert.Equal(TerminatorTypeValues.CRLF, form.SerialIn1.TerminatorType);
			Assert.Equal(700, form.SerialIn1.ReadTimeOut);
			// Parity, left alone on the page, keeps its value.
			Assert.Equal(ParityValues.Odd, form.SerialIn1.Parity);

			Assert.True(PressOk<SerialCloseProp>(form.SerialClose1, page => page.numericUpDown1.Value = 5));
			Assert.Equal(5, form.SerialClose1.CommPort);
		}

		[Fact]
		public void ABadTimeoutOnTheReadPageIsToldAndChangesNothing()
		{
			SerialForm form = new SerialForm(1);
			string told = null;
			// Closes the first visible form titled "SerialIn", which appears when the empty
			// timeout is rejected, and records that it was seen.
			EventHandler dismiss = delegate
			{
				Form box = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Text == "SerialIn" && f.Visible);
				if (box != null && told == null)
				{
					told = box.Text;
					box.Close();
				}
			};
			Application.Idle += dismiss;
			PressOk<SerialInProp>(form.SerialIn1, page => { page.numericUpDown1.Value = 4; page.textBox3.Text = ""; });
			Application.Idle -= dismiss;
			Assert.Equal("SerialIn", told);
			Assert.Equal(1, form.SerialIn1.CommPort);
			// The rejected page leaves both port and timeout as they were.
			Assert.Equal(500, form.SerialIn1.ReadTimeOut);
		}

		/// <summary>
		/// Opens the block's page; once it shows, sets values on it and presses OK.
		/// </summary>
		private static bool PressOk<T>(ITalroRix block, Action<T> set) where T : Form
		{
			// Declared before assignment so the handler can unsubscribe itself.
			EventHandler idle = null;
			idle = delegate
			{
				T page = Application.OpenForms.OfType<T>().FirstOrDefault();
				// Waits for the page to be visible, not just open, before touching its controls.
				if (page == null || !page.Visible)
					return;
				// Unsubscribed first so the values are set and OK pressed only once.
				Application.Idle -= idle;
				set(page);
				page.AcceptButton.PerformClick();
			};
			Application.Idle += idle;
			return block.ShowPropertyPages();
		}

		#endregion

		#region Branches

		[Theory]
		[InlineData(TerminatorTypeValues.CR, "\r")]
		[InlineData(TerminatorTypeValues.LF, "\n")]
		[InlineData(TerminatorTypeValues.CRLF, "\r\n")]
		[InlineData(TerminatorTypeValues.NULL, "\0")]
		[InlineData(TerminatorTypeValues.FormFeed, "\f")]
		[InlineData(TerminatorTypeValues.ETX, "\x03")]
		public void EachTerminatorEndsTheReadAndIsTrimmed(TerminatorTypeValues terminator, string end)
		{
			SerialForm form = new SerialForm(2);
			form.SerialIn1.TerminatorType = terminator;
			// The FIFO gives back what is written, so the read should stop at the terminator and
			// leave "rest" unread.
			form.SerialOut1.OutputString = "B1-5" + end + "rest";

			form.Button1.PerformClick();

			Assert.Equal("B1-5", form.SerialIn1.Response);
			Assert.Empty(form.Errors);
		}

		[Fact]
		public void WithNoTerminatorTheLengthEndsTheReadAndBytesComeAsHexInStringRead()
		{
			SerialForm form = new SerialForm(2);
			form.SerialIn1.TerminatorType = TerminatorTypeValues.None;
			// With no terminator, the read ends after three characters.
			form.SerialIn1.ResponseLength = 3;
			form.SerialOut1.OutputString = "abcdef";
			form.Button1.PerformClick();
			Assert.Equal("abc", form.TextBox1.Text);

			form = new SerialForm(2);
			form.Wire5.Enable = false;
			form.SerialOut1.ResponseExpected = true;
			form.SerialOut1.ResponseFormat = ResponseFormatValues.ByteArray;
			// With SerialIn1 cut off, SerialOut1 reads its own echo and stops at ETX, giving the
			// bytes as an array and as hex text, each byte followed by a space.
			form.SerialOut1.OutputString = "ab\x03";
			form.Button1.PerformClick();
			Assert.Equal("61 62 ", form.SerialOut1.StringRead);
			Assert.Equal(new byte[] { 0x61, 0x62 }, (byte[])form.SerialOut1.Response);
			Assert.Empty(form.Errors);
		}

		[Fact]
		public void ASilentPortEndsTheReadAtTheTimeoutAndIsAnErrorOnlyWhenALengthWasAsked()
		{
			SerialForm form = new SerialForm(2);
			// Nothing is written, so the read waits out its 300 ms timeout; asking for no length
			// makes the empty reply no error.
			form.SerialIn1.ResponseLength = 0;
			form.SerialIn1.ReadTimeOut = 300;
			Stopwatch watch = Stopwatch.StartNew();
			form.Button1.PerformClick();
			Assert.True(watch.ElapsedMilliseconds >= 280, watch.ElapsedMilliseconds + " ms");
			Assert.Equal("", form.SerialIn1.Response);
			Assert.Empty(form.Errors);

			form.SerialIn1.ResponseLength = 50;
			// The same silence with a length of 50 becomes the read block's own error.
			form.Button1.PerformClick();
			Assert.Equal(new[] { "1: SerialIn1: Nothing was read from port" }, form.Errors);
		}

		[Fact]
		public void APortAboveNineCarriesTheChainAsCom1Does()
		{
			SerialForm form = new SerialForm(10);
			// COM10 maps to the same FIFO as COM2, so the echoed line ends at ETX and reaches
			// TextBox1.
			form.SerialOut1.OutputString = "B1-5\x03";

			form.Button1.PerformClick();

			Assert.Equal("B1-5", form.TextBox1.Text);
			Assert.Empty(form.Errors);
		}

		[Fact]
		public void APortWithNoDeviceGivesTheBlocksOwnErrorsAndTheChainGoesOn()
		{
			SerialForm form = new SerialForm(3);
			form.TextBox2.Text = "A1";

			form.Button1.PerformClick();

			// Each block still runs after the one before it fails, and each reports its own error,
			// numbered 1 to 4.
			Assert.Equal(new[] {
				"1: SerialOpen1: The Comm Port Can Not Be Opened",
				"2: SerialOut1: The Comm Port Can Not Be Opened",
				"3: SerialIn1: The Comm Port Can Not Be Opened",
				"4: SerialClose1: The Comm Port Can Not Be Closed" }, form.Errors);
			Assert.Equal("The Comm Port Can Not Be Opened", form.SerialOpen1.Status);
		}

		#endregion
	}
}
