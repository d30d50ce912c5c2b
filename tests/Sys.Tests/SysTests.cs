/*
 * Exercises the system blocks by building a form whose public fields are blocks, probes and wires,
 * driving a block's Operate, and reading what the wires carried into the probes. SysForm names
 * each block field after itself before Diagram.Initialize, so the "Form1.<field>" strings in each
 * Wire can find their ends. Probe gathers values under a lock because watcher events can arrive on
 * other threads, and Settled waits for a burst of them to end. Every SysForm makes its own
 * temporary directory, so files written by separate tests never share a folder. Error cases are
 * read back through ErrorCatcher1.LastError after each failing block.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using TalroRix;
using TalroRix.Arrays;
using TalroRix.Sys;
using Xunit;

namespace Sys.Tests
{
	/// <summary>
	/// A sink that records every value its wires write, from whatever thread they come.
	/// </summary>
	public class Probe : TalroRix.Component
	{
		/// <summary>
		/// Written by whichever thread fires a wire; Probe's own methods take a lock on this list
		/// before touching it.
		/// </summary>
		public readonly List<object> Values = new List<object>();

		/// <summary>
		/// The getter gives nothing back and each set appends, so a value written twice is recorded
		/// twice.
		/// </summary>
		public object Value { get { return null; } set { Add(value); } }

		public object Value2 { get { return null; } set { Add(value); } }

		private void Add(object value)
		{
			lock (Values)
				Values.Add(value);
		}

		/// <summary>
		/// Waits up to ms for count values.
		/// </summary>
		public bool WaitFor(int count, int ms)
		{
			// Polls every 50 ms, checking the count under the lock; a ms of zero or less fails the
			// loop test at once and returns false without looking at the list.
			for (Stopwatch watch = Stopwatch.StartNew(); watch.ElapsedMilliseconds < ms; Thread.Sleep(50))
				lock (Values)
					if (Values.Count >= count)
						return true;
			return false;
		}

		/// <summary>
		/// Waits for a value, then for a quiet second; returns the last two values and clears them.
		/// </summary>
		public object[] Settled()
		{
			// The result is ignored: if nothing comes within ten seconds, the wait and the slice
			// below still run on whatever is there.
			WaitFor(1, 10000);
			// A quiet second lets a burst from one file operation, such as a create followed by a
			// change, finish, so the last pair belongs to the final event.
			Thread.Sleep(1000);
			lock (Values)
			{
				// Skip with a negative count skips nothing, so one or zero values give an array
				// that short; with five values, Skip(3) returns the fourth and fifth.
				object[] last = Values.Skip(Values.Count - 2).ToArray();
				// Clearing means the next Settled sees only events that arrive after this call.
				Values.Clear();
				return last;
			}
		}
	}

	/// <summary>
	/// The system blocks on one form. AppendArray1 feeds WriteFile1 exactly as the program's
	/// AppendArray1 feeds its WriteFile1 (Form1.InitializeComponentPart3.vb, Wire38 and Wire41); the
	/// other blocks hand their outputs to probes, and Execute1's exit code is Beeper1's duration.
	/// </summary>
	public class SysForm : Form
	{
		public Beeper Beeper1 = new Beeper();
		public TalroRix.Sys.DateTime DateTime1 = new TalroRix.Sys.DateTime();
		public Execute Execute1 = new Execute();
		public TalroRix.Sys.FileSystemWatcher Watcher1 = new TalroRix.Sys.FileSystemWatcher();
		public ReadFile ReadFile1 = new ReadFile();
		public WriteFile WriteFile1 = new WriteFile();
		public WhoAmI WhoAmI1 = new WhoAmI();
		public AppendArray AppendArray1 = new AppendArray();
		/// <summary>
		/// One probe per block keeps each block's outputs apart, so a test can compare one probe's
		/// whole list.
		/// </summary>
		public Probe ProbeExec = new Probe(), ProbeDate = new Probe(), ProbeWatch = new Probe(), ProbeRead = new Probe(), ProbeWho = new Probe();
		public ErrorCatcher ErrorCatcher1 = new ErrorCatcher();
		/// <summary>
		/// Execute1's exit code travels on two wires: into Beeper1.Duration and into ProbeExec.
		/// </summary>
		public Wire W1 = Join("Execute1.Value DataReady Beeper1.Duration 1");
		public Wire W2 = Join("Execute1.Value DataReady ProbeExec.Value 1");
		public Wire W3 = Join("DateTime1.Value1 DataReady ProbeDate.Value 1");
		public Wire W4 = Join("DateTime1.Value2 DataReady ProbeDate.Value2 1");
		public Wire W5 = Join("Watcher1.FileName DataReady ProbeWatch.Value 1");
		public Wire W6 = Join("Watcher1.ChangeType DataReady ProbeWatch.Value2 1");
		public Wire W7 = Join("ReadFile1.Value DataReady ProbeRead.Value 1");
		public Wire W8 = Join("ReadFile1.EndOfFile DataReady ProbeRead.Value2 1");
		public Wire W9 = Join("WhoAmI1.UserName DataReady ProbeWho.Value 1");
		public Wire W10 = Join("WhoAmI1.ComputerName DataReady ProbeWho.Value2 1");
		/// <summary>
		/// This wire fires on StatusReady rather than DataReady.
		/// </summary>
		public Wire Wire38 = Join("AppendArray1.OutputArray StatusReady WriteFile1.Value 1");
		/// <summary>
		/// The space after the dot makes Join produce an empty source property, so this wire
		/// carries only the ControlOut event into WriteFile1.ControlIn.
		/// </summary>
		public Wire Wire41 = Join("AppendArray1. ControlOut WriteFile1.ControlIn 999");
		/// <summary>
		/// A GUID in "N" format makes the folder name unique per form; the directory exists as soon
		/// as the field initializer runs.
		/// </summary>
		public readonly string Dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "sys" + Guid.NewGuid().ToString("N"))).FullName;

		public SysForm()
		{
			// GetFields with no flags lists public instance fields, so every public ITalroRix
			// field takes its own field name as ControlName, which the wires and error messages
			// use.
			foreach (FieldInfo field in GetType().GetFields())
				if (field.GetValue(this) is ITalroRix)
					((ITalroRix)field.GetValue(this)).ControlName = field.Name;
			// The program's settings of WriteFile1, in its order.
			WriteFile1.ControlIn = true;
			WriteFile1.Delimiter = "";
			// The output file lives in this form's own directory.
			WriteFile1.FileName = In("kanal_1.txt");
			WriteFile1.Header = "";
			WriteFile1.MaxLinesPerFile = 0;
			WriteFile1.Precision = 3;
			WriteFile1.ReplaceExisting = REPLACE_OPTIONS.NoReplace;
			WriteFile1.Value = null;
			// Runs last, after names and settings are in place, so the wires are joined to blocks
			// that already carry their names.
			Diagram.Initialize(this);
		}

		public string In(string name)
		{
			return Path.Combine(Dir, name);
		}

		/// <summary>
		/// A wire from "Source.Property Event Sink.Property Group"; an empty source property is "Source.".
		/// </summary>
		private static Wire Join(string spec)
		{
			// Splits on spaces and dots; "Execute1.Value DataReady Beeper1.Duration 1" gives
			// Execute1, Value, DataReady, Beeper1, Duration and 1. A spec of any other shape gives
			// the wrong parts or throws.
			string[] part = spec.Split(' ', '.');
			Wire wire = new Wire();
			wire.Source = "Form1." + part[0];
			wire.SourceProperty = part[1];
			wire.TriggerEvent = part[2];
			wire.Sink = "Form1." + part[3];
			wire.SinkProperty = part[4];
			wire.SourceGroup = int.Parse(part[5]);
			return wire;
		}
	}

	public class SysTests
	{
		/// <summary>
		/// Ends every line with Environment.NewLine, including the last, so Lines("a", "b") matches
		/// a file written as two full lines.
		/// </summary>
		private static string Lines(params string[] lines)
		{
			return string.Concat(lines.Select(l => l + Environment.NewLine));
		}

		#region One test per job

		[Fact]
		public void S1_BeeperSoundsTheToneThroughTheStandIn()
		{
			SysForm form = new SysForm();
			// The beep log goes into this form's directory and is named to the beeper through an
			// environment variable.
			string log = form.In("beep.log");
			Environment.SetEnvironmentVariable("TALROR_BEEP_LOG", log);
			form.Execute1.CommandLine = "/bin/sh";
			// The shell exits with 120, which W1 carries into Beeper1.Duration.
			form.Execute1.Parameters = "-c \"exit 120\"";
			Stopwatch watch = Stopwatch.StartNew();
			form.Execute1.Operate();
			// Cleared at once so beeps from other tests write no log.
			Environment.SetEnvironmentVariable("TALROR_BEEP_LOG", null);
			// The block's last error is the failure message, so a failed run shows why.
			Assert.True(watch.ElapsedMilliseconds >= 120, form.ErrorCatcher1.LastError);
			Assert.Equal("1000 120\n", File.ReadAllText(log));
		}

		[Fact]
		public void S2_DateTimeGivesBothFormatsIncludingACustomOne()
		{
			SysForm form = new SysForm();
			form.DateTime1.Format1 = FORMAT_TYPE.CustomFormat;
			form.DateTime1.CustomFormat1 = "yyyy-MM-dd";
			form.DateTime1.Format2 = FORMAT_TYPE.StdDateOnly;
			form.DateTime1.Operate();
			System.DateTime now = System.DateTime.Now;
			// Format1 gives the custom pattern and Format2 the short date pattern "d", in wire
			// order Value1 then Value2.
			Assert.Equal(new object[] { now.ToString("yyyy-MM-dd"), now.ToString("d") }, form.ProbeDate.Values);
		}

		[Fact]
		public void S3_ExecuteRunsACommandAndGivesItsExitCode()
		{
			SysForm form = new SysForm();
			form.Execute1.CommandLine = "/bin/sh";
			// The shell exits with 3 only if /tmp is a directory, so getting 3 shows the quoted -c
			// argument reached the shell whole.
			form.Execute1.Parameters = "-c \"test -d /tmp && exit 3\"";
			form.Execute1.Operate();
			// The list holds one value, so the exit code is reported once per run.
			Assert.Equal(new object[] { 3 }, form.ProbeExec.Values);
		}

		[Fact]
		public void S4_FileSystemWatcherReportsCreatedAndRenamedFilesUntilBreak()
		{
			SysForm form = new SysForm();
			form.Watcher1.Path = form.Dir;
			form.Watcher1.Filter = "*.txt";
			form.Watcher1.Operate();
			// This file does not match the filter and must not appear in the probe.
			File.WriteAllText(form.In("a.log"), "not watched");
			File.WriteAllText(form.In("a.txt"), "x");
			// Settled gives the last pair written: file name through Value, then change type
			// through Value2.
			object[] created = form.ProbeWatch.Settled();
			Assert.Equal(form.In("a.txt"), created[0]);
			// Which type comes last depends on how the write is reported, so either is accepted.
			Assert.Contains(created[1], new[] { "Created", "Changed" });
			// mv renames; Mono's File.Move links and unlinks, which the watcher reports as created and deleted.
			Process.Start("/bin/mv", form.In("a.txt") + " " + form.In("b.txt")).WaitForExit();
			Assert.Equal(new object[] { form.In("b.txt"), "Renamed" }, form.ProbeWatch.Settled());
			// OldFileName keeps the path from before the rename.
			Assert.Equal(form.In("a.txt"), form.Watcher1.OldFileName);
			// A Filter that arrives while watching takes effect.
			form.Watcher1.Filter = "*.dat";
			form.Watcher1.Operate();
			File.WriteAllText(form.In("g.txt"), "x");
			// g.txt no longer matches the new filter, so no value may arrive within two seconds.
			Assert.False(form.ProbeWatch.WaitFor(1, 2000));
			File.WriteAllText(form.In("g.dat"), "x");
			Assert.Equal(form.In("g.dat"), form.ProbeWatch.Settled()[0]);

			form.Watcher1.Break = true;
			File.WriteAllText(form.In("c.dat"), "x");
			// After Break, a matching file gives no value within three seconds.
			Assert.False(form.ProbeWatch.WaitFor(1, 3000));
		}

		[Fact]
		public void S5_ReadFileGivesNumericAndTextCellsLineByLine()
		{
			SysForm form = new SysForm();
			File.WriteAllText(form.In("r.txt"), Lines("1;2;3", "x;y", "7", "8"));
			form.ReadFile1.FileName = form.In("r.txt");
			form.ReadFile1.Delimiter = ";";
			// Each Operate reads one line: the first gives its numbers as a double array, the
			// second its text cells as a string array, each followed by EndOfFile false.
			form.ReadFile1.Operate();
			form.ReadFile1.Operate();
			Assert.Equal(new object[] { new double[] { 1, 2, 3 }, false, new[] { "x", "y" }, false }, form.ProbeRead.Values);
			Assert.Equal(2, form.ReadFile1.LineCount);
		}

		[Fact]
		public void S6_WriteFileWritesWhatAppendArrayHandsItAsTheProgramWiresIt()
		{
			SysForm form = new SysForm();
			form.AppendArray1.InputArray = 1.5;
			// Two values are given before the first Operate; both end up in the file ahead of the
			// third.
			form.AppendArray1.InputArray = 2.25;
			form.AppendArray1.Operate();
			form.AppendArray1.InputArray = 3.0;
			form.AppendArray1.Operate();
			// Each value gets its own line through Wire38 and Wire41.
			Assert.Equal(Lines("1.5", "2.25", "3"), File.ReadAllText(form.In("kanal_1.txt")));
			Assert.Equal(3, form.WriteFile1.LineCount);
		}

		[Fact]
		public void S7_WhoAmIGivesTheUserAndTheMachine()
		{
			SysForm form = new SysForm();
			form.WhoAmI1.Operate();
			Assert.Equal(new object[] { Environment.UserName, Environment.MachineName }, form.ProbeWho.Values);
		}

		[Fact]
		public void S8_EachPropertyPageOpensAndOkCopiesItsValuesBack()
		{
			SysForm form = new SysForm();
			string shownName = null;
			// The page's FileName is captured to check that the page opened with the block's own
			// setting.
			Assert.True(Ok<WriteFilePpg>(form.WriteFile1, p => { shownName = p.FileName; p.Delimiter = ";"; p.MaxLinesPerFile = 7; p.ReplaceExisting = REPLACE_OPTIONS.ReplaceEveryWrite; }));
			Assert.Equal(form.In("kanal_1.txt"), shownName);
			Assert.Equal(new object[] { ";", 7, REPLACE_OPTIONS.ReplaceEveryWrite }, new object[] { form.WriteFile1.Delimiter, form.WriteFile1.MaxLinesPerFile, form.WriteFile1.ReplaceExisting });

			Assert.True(Ok<ReadFilePpg>(form.ReadFile1, p => { p.Delimiter = "\t"; p.LinesToRead = 5; }));
			Assert.Equal("\t", form.ReadFile1.Delimiter);
			Assert.Equal(5, form.ReadFile1.LinesToRead);

			Assert.True(Ok<ExecutePpg>(form.Execute1, p => { p.CommandLine = "/bin/true"; p.WaitTime = 4; }));
			Assert.Equal("/bin/true", form.Execute1.CommandLine);
			Assert.Equal(4, form.Execute1.WaitTime);

			Assert.True(Ok<DateTimePpg>(form.DateTime1, p => { p.Format1 = FORMAT_TYPE.CustomFormat; p.CustomFormat1 = "HH:mm"; }));
			Assert.Equal(FORMAT_TYPE.CustomFormat, form.DateTime1.Format1);
			Assert.Equal("HH:mm", form.DateTime1.CustomFormat1);
		}

		/// <summary>
		/// Opens the block's page; once it shows, sets values on it and presses OK.
		/// </summary>
		private static bool Ok<T>(ITalroRix block, Action<T> set, bool cancel = false) where T : Form
		{
			// A Windows Forms timer ticks on the UI thread inside the modal loop of
			// ShowPropertyPages, checking every 100 ms for an open form of type T.
			System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer();
			timer.Interval = 100;
			timer.Tick += delegate
			{
				T page = Application.OpenForms.OfType<T>().FirstOrDefault();
				if (page == null)
					return;
				// Stopped before acting so no later tick can set values or press a button a second
				// time.
				timer.Stop();
				set(page);
				(cancel ? (IButtonControl)page.CancelButton : page.AcceptButton).PerformClick();
			};
			timer.Start();
			try
			{
				// The finally disposes the timer even when the page throws.
				return block.ShowPropertyPages();
			}
			finally
			{
				timer.Dispose();
			}
		}

		#endregion

		#region Branches

		[Fact]
		public void DateTimeNumericFormatPassesTheTimeItself()
		{
			SysForm form = new SysForm();
			form.DateTime1.Format1 = FORMAT_TYPE.NumericDateTime;
			form.DateTime1.Format2 = FORMAT_TYPE.TimeOnly;
			form.DateTime1.Operate();
			// The numeric format passes the DateTime itself, not text.
			Assert.IsType<System.DateTime>(form.ProbeDate.Values[0]);
			// Comparing against the delivered value formatted with "T" avoids any clock drift
			// between the two outputs.
			Assert.Equal(((System.DateTime)form.ProbeDate.Values[0]).ToString("T"), form.ProbeDate.Values[1]);
		}

		[Fact]
		public void FileSystemWatcherWithMinimumIntervalZeroStillReportsTheFile()
		{
			SysForm form = new SysForm();
			form.Watcher1.MinimumInterval = 0;
			form.Watcher1.Path = form.Dir;
			form.Watcher1.Operate();
			File.WriteAllText(form.In("z.txt"), "x");
			Assert.Equal(form.In("z.txt"), form.ProbeWatch.Settled()[0]);
			// Stops watching so the watcher does not outlive the test.
			form.Watcher1.Break = true;
		}

		[Fact]
		public void ExecuteAsynchronousReturnsAtOnceAndATimedWaitLeavesZero()
		{
			SysForm form = new SysForm();
			form.Execute1.CommandLine = "/bin/sleep";
			form.Execute1.Parameters = "3";
			form.Execute1.Asynchronous = true;
			Stopwatch watch = Stopwatch.StartNew();
			form.Execute1.Operate();
			// The sleep lasts three seconds, so a quick return shows the asynchronous run did not
			// wait.
			Assert.True(watch.ElapsedMilliseconds < 1500);
			form.Execute1.Asynchronous = false;
			// A one-second wait ends before the three-second sleep, so the total elapsed lands
			// between 1000 and 2900 ms.
			form.Execute1.WaitTime = 1;
			form.Execute1.Operate();
			Assert.InRange(watch.ElapsedMilliseconds, 1000, 2900);
			// Both runs report 0: the asynchronous one and the one whose wait ran out.
			Assert.Equal(new object[] { 0, 0 }, form.ProbeExec.Values);
		}

		[Fact]
		public void ReadFileLinesToReadLineCountEndOfFileAndCloseFile()
		{
			SysForm form = new SysForm();
			string file = form.In("r.txt");
			File.WriteAllText(file, Lines("1;2;3", "x;y", "7", "8"));
			ReadFile read = form.ReadFile1;
			read.FileName = file;
			read.Delimiter = ";";
			// Skips the first two lines, so two lines read gives 7 and 8.
			read.LineCount = 2;
			read.LinesToRead = 2;
			read.Operate();
			read.Operate();
			// The first run gives both lines as one numeric array with EndOfFile false; the second
			// finds nothing left and gives an empty string with EndOfFile true.
			Assert.Equal(new object[] { new double[] { 7, 8 }, false, "", true }, form.ProbeRead.Values);

			form.ProbeRead.Values.Clear();
			read.LineCount = 1;
			read.LinesToRead = 0;
			read.Operate();
			Assert.Equal(new string[,] { { "x", "y" }, { "7", null }, { "8", null } }, form.ProbeRead.Values[0]);
			Assert.Equal(true, form.ProbeRead.Values[1]);

			// An open file is read on after it is replaced on disk; CloseFile makes the next run reopen it.
			read.LineCount = 0;
			// Three runs follow: one before the file is replaced, one after, and one with
			// CloseFile set.
			read.LinesToRead = 1;
			read.Operate();
			File.Delete(file);
			File.WriteAllText(file, Lines("new", "lines", "9"));
			read.Operate();
			read.CloseFile = true;
			read.Operate();
			// Each run adds a data value then EndOfFile, so indexes 2, 4 and 6 are the three data
			// values; arrays are joined with semicolons, and a scalar is wrapped first. The second
			// run still reads x;y from the old handle, and after reopening the new file gives its
			// third line, 9.
			Assert.Equal(new[] { "1;2;3", "x;y", "9" }, new[] { 2, 4, 6 }.Select(i => string.Join(";", (form.ProbeRead.Values[i] as Array ?? new[] { form.ProbeRead.Values[i] }).Cast<object>())));
		}

		[Fact]
		public void WriteFileScalarsArraysAndHeader()
		{
			WriteFile write = new WriteFile();
			write.Delimiter = ",";
			write.Header = new[] { "t", "v" };
			write.Precision = 2;
			// The form is built only for its temporary directory.
			write.FileName = Path.Combine(new SysForm().Dir, "w.txt");
			foreach (object value in new object[] { 2.5, "text", new double[] { 1, 2 }, new int[,] { { 1, 2 }, { 3, 4 } }, new[] { "a", "b" } })
			{
				write.Value = value;
				write.Operate();
			}
			// The header comes first; array cells each take a trailing delimiter while scalars
			// take none, numbers show two decimals, and each matrix row is its own line.
			Assert.Equal(Lines("t,v,", "2.50", "text", "1.00,2.00,", "1.00,2.00,", "3.00,4.00,", "a,b,"), File.ReadAllText(write.FileName));
			// Six lines counted for seven in the file, so the header line is not counted.
			Assert.Equal(6, write.LineCount);
		}

		[Fact]
		public void WriteFileWildcardsAndMaxLinesPerFile()
		{
			string dir = new SysForm().Dir;
			WriteFile write = new WriteFile();
			write.MaxLinesPerFile = 2;
			// With "&" in the name and two lines per file, a and b go to k_1.txt and c to k_2.txt.
			write.FileName = Path.Combine(dir, "k_&.txt");
			foreach (string value in new[] { "a", "b", "c" })
			{
				write.Value = value;
				write.Operate();
			}
			// "@" becomes today's date as MMddyy; Value is still "c" from the loop, so that is
			// what the new file receives.
			write.FileName = Path.Combine(dir, "d_@.txt");
			write.Operate();
			Assert.Equal(Lines("a", "b"), File.ReadAllText(Path.Combine(dir, "k_1.txt")));
			Assert.Equal(Lines("c"), File.ReadAllText(Path.Combine(dir, "k_2.txt")));
			Assert.Equal(Lines("c"), File.ReadAllText(Path.Combine(dir, "d_" + System.DateTime.Now.ToString("MMddyy") + ".txt")));
		}

		[Fact]
		public void WriteFileReplaceExisting()
		{
			string dir = new SysForm().Dir;
			// The same two writes run for every option, each on its own file that starts with an
			// "old" line.
			foreach (REPLACE_OPTIONS option in Enum.GetValues(typeof(REPLACE_OPTIONS)))
			{
				string file = Path.Combine(dir, option + ".txt");
				File.WriteAllText(file, Lines("old"));
				WriteFile write = new WriteFile();
				write.FileName = file;
				write.ReplaceExisting = option;
				foreach (string value in new[] { "a", "b" })
				{
					write.Value = value;
					write.Operate();
				}
				// Picked by the option's numeric value: 0 keeps "old" and appends, 1 replaces the
				// file once then appends, 2 replaces it on every write so only the last value
				// stays.
				string[] expected = { Lines("old", "a", "b"), Lines("a", "b"), Lines("b") };
				Assert.Equal(expected[(int)option], File.ReadAllText(file));
			}
		}

		[Fact]
		public void APageCancelledKeepsTheBlocksValues()
		{
			SysForm form = new SysForm();
			// The page is cancelled, so LinesToRead keeps its value of 1 on a new form.
			Assert.True(Ok<ReadFilePpg>(form.ReadFile1, p => p.LinesToRead = 9, true));
			Assert.Equal(1, form.ReadFile1.LinesToRead);
			// For WhoAmI1 the editor reports that nothing was edited.
			Assert.False(new SystemEditor().EditComponent(null, form.WhoAmI1));
		}

		/// <summary>
		/// Answers DelimiterEditor's drop-down by picking the given item.
		/// </summary>
		private class DropDown : IServiceProvider, IWindowsFormsEditorService
		{
			/// <summary>
			/// Shown starts at -2 so a test can tell whether a drop-down was shown at all; it then
			/// records the list's selection at that moment.
			/// </summary>
			public int Shown = -2, Pick;
			/// <summary>
			/// Returns itself for any requested service, including IWindowsFormsEditorService.
			/// </summary>
			public object GetService(Type type) { return this; }
			/// <summary>
			/// Records which item the editor had selected for the current value, then selects Pick
			/// as if the user chose it.
			/// </summary>
			public void DropDownControl(Control control) { Shown = ((ListBox)control).SelectedIndex; ((ListBox)control).SelectedIndex = Pick; }
			public void CloseDropDown() { }
			public DialogResult ShowDialog(Form dialog) { return DialogResult.None; }
		}

		[Fact]
		public void DelimiterEditorShowsTheDelimiterAndGivesThePickedOne()
		{
			DropDown service = new DropDown { Pick = 1 };
			Assert.Equal("\t", new DelimiterEditor().EditValue(null, service, ";"));
			// The semicolon given is shown as item 4, and item 1 picked comes back as a tab.
			Assert.Equal(4, service.Shown);
			service.Pick = -1;
			Assert.Equal("|", new DelimiterEditor().EditValue(null, service, "|"));
			// "|" selects no item, and picking none returns the value passed in.
			Assert.Equal(-1, service.Shown);
		}

		#endregion

		#region Errors

		[Fact]
		public void EachCheckedMistakeReachesTheFormsErrorCatcherAndNoDataFollows()
		{
			SysForm form = new SysForm();
			form.ReadFile1.FileName = form.In("missing.txt");
			form.DateTime1.Format1 = FORMAT_TYPE.CustomFormat;
			form.DateTime1.CustomFormat1 = "%";
			form.Execute1.CommandLine = form.In("no-such-program");
			form.Watcher1.Path = form.In("no-such-dir");
			List<string> errors = new List<string>();
			// Every block is set up to fail; its error is read right after its Operate, and
			// WriteFile1, run with no Value, fails on null.
			foreach (TalroRix.Component block in new TalroRix.Component[] { form.ReadFile1, form.DateTime1, form.Execute1, form.Watcher1, form.WriteFile1 })
			{
				block.Operate();
				errors.Add(form.ErrorCatcher1.LastError);
			}
			// WriteFile1 is then reached through AppendArray1's wires, writing into a directory
			// that does not exist.
			form.WriteFile1.FileName = form.In("no-such-dir/kanal_1.txt");
			form.AppendArray1.InputArray = 1.0;
			form.AppendArray1.Operate();
			errors.Add(form.ErrorCatcher1.LastError);

			string[] names = { "ReadFile1", "DateTime1", "Execute1", "Watcher1", "WriteFile1", "WriteFile1" };
			for (int i = 0; i < names.Length; i++)
				Assert.StartsWith((i + 1) + ": " + names[i] + ": ", errors[i]);
			Assert.Contains("missing.txt", errors[0]);
			Assert.Contains("Value cannot be null.", errors[4]);
			Assert.Contains("no-such-dir", errors[5]);
			// No failing block sent data on to its probe.
			Assert.Empty(form.ProbeRead.Values.Concat(form.ProbeDate.Values).Concat(form.ProbeExec.Values));
		}

		#endregion
	}
}
