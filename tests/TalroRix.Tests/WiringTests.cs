/*
 * Tests for wiring between blocks on a ChainForm, where Join fills each Wire and
 * Diagram.Initialize connects the form. Data moves on StatusReady, and a wired ControlIn holds the
 * sink's run until ControlOut signals. The tests also cover disabled and one-shot wires,
 * properties marked invalid, and errors routed to the form's ErrorCatcher.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using TalroRix;
using TalroRix.Arrays;
using Xunit;

namespace TalroRix.Tests
{
	/// <summary>
	/// Two AppendArrays wired as the program wires an AppendArray to its WriteFile: the output on
	/// StatusReady into the data pin, then ControlOut into ControlIn.
	/// </summary>
	public class ChainForm : Form
	{
		public AppendArray AppendArray1 = new AppendArray();
		public AppendArray AppendArray2 = new AppendArray();
		public Wire Wire1 = new Wire();
		public Wire Wire2 = new Wire();
		public GetElement GetElement1 = new GetElement();
		public ErrorCatcher ErrorCatcher1 = new ErrorCatcher();

		public ChainForm()
		{
			// These names match the strings passed to Join.
			AppendArray1.ControlName = "AppendArray1";
			AppendArray2.ControlName = "AppendArray2";
			GetElement1.ControlName = "GetElement1";
			// Wire2 has an empty source property and group 999, so it carries only the ControlOut
			// signal into ControlIn.
			Join(Wire1, "AppendArray1", "OutputArray", "StatusReady", "AppendArray2", "InputArray", 1);
			Join(Wire2, "AppendArray1", "", "ControlOut", "AppendArray2", "ControlIn", 999);
			Diagram.Initialize(this);
		}

		/// <summary>
		/// Prefixes both control names with "Form1." and stores the other arguments unchanged.
		/// </summary>
		public static void Join(Wire wire, string source, string sourceProperty, string trigger, string sink, string sinkProperty, int group)
		{
			wire.Source = "Form1." + source;
			wire.SourceProperty = sourceProperty;
			wire.TriggerEvent = trigger;
			wire.Sink = "Form1." + sink;
			wire.SinkProperty = sinkProperty;
			wire.SourceGroup = group;
		}
	}

	public class WiringTests
	{
		[Fact]
		public void ValuesPassOnStatusReadyAndTheSinkRunsOnControlOut()
		{
			ChainForm form = new ChainForm();
			List<string> order = new List<string>();
			// Records the length of the sink's InputArray when it starts; a length of 3 shows the
			// data arrived before the run.
			form.AppendArray2.PreRunBlock += delegate { order.Add("sink runs with " + ((Array)form.AppendArray2.InputArray).Length); };
			form.AppendArray1.StatusReady += delegate { order.Add("status"); };

			form.AppendArray1.InputArray = new double[] { 1, 2, 3 };
			form.AppendArray1.Operate();

			Assert.Equal(new[] { "status", "sink runs with 3" }, order);
			// The output holds the values boxed as doubles in an object array.
			Assert.Equal(new object[] { 1.0, 2.0, 3.0 }, (object[])form.AppendArray2.OutputArray);
		}

		[Fact]
		public void AWiredControlInHoldsTheRunUntilTheSignalComes()
		{
			ChainForm form = new ChainForm();
			int runs = 0;
			form.AppendArray2.PostRunBlock += delegate { runs++; };

			// With ControlIn wired, setting the data alone does not run the block.
			form.AppendArray2.InputArray = new double[] { 5 };
			Assert.Equal(0, runs);
			form.AppendArray2.ControlIn = true;
			Assert.Equal(1, runs);
		}

		[Fact]
		public void ADisabledWirePassesNothingAndOneShotPassesOnce()
		{
			ChainForm form = new ChainForm();
			form.Wire1.Enable = false;
			// A one-shot pass goes through a disabled wire once and then clears OneShotEnable.
			form.Wire1.OneShotEnable = true;
			form.AppendArray1.InputArray = new double[] { 1 };
			form.AppendArray1.Operate();
			Assert.False(form.Wire1.OneShotEnable);
			Assert.Equal(new object[] { 1.0 }, (object[])form.AppendArray2.OutputArray);

			form.AppendArray1.InputArray = new double[] { 2 };
			form.AppendArray1.Operate();
			// The sink still runs on ControlOut, but with nothing passed its output is empty.
			Assert.Empty((object[])form.AppendArray2.OutputArray);
		}

		[Fact]
		public void AnInvalidGroupHoldsTheSinkBackUntilItIsValidAgain()
		{
			ChainForm form = new ChainForm();
			ITalroRix sink = form.AppendArray2;
			// Marking InputArray invalid holds back the run that ControlIn would start; marking it
			// valid again lets the run happen.
			sink.SetPropertyValid("InputArray", false);
			Assert.False(sink.GetPropertyValid("InputArray"));

			form.AppendArray2.ControlIn = true;
			Assert.Null(form.AppendArray2.OutputArray);
			sink.SetPropertyValid("InputArray", true);
			Assert.NotNull(form.AppendArray2.OutputArray);
		}

		[Fact]
		public void ABlockErrorReachesTheFormsErrorCatcherAndItsLogAndTheProgramGoesOn()
		{
			ChainForm form = new ChainForm();
			string log = System.IO.Path.GetTempFileName();
			form.ErrorCatcher1.FileName = log;
			form.ErrorCatcher1.LogToFile = true;
			form.GetElement1.Array = new double[] { 1, 2 };
			// Index 5 on a two-element array makes the block fail.
			form.GetElement1.ArrayIndex = 5;

			form.GetElement1.Operate();

			Assert.Contains("GetElement1", form.ErrorCatcher1.LastError);
			Assert.Contains(form.ErrorCatcher1.LastError, System.IO.File.ReadAllText(log));
			// A log that can't be written (a folder) still leaves the program going, the error counted once.
			form.ErrorCatcher1.FileName = System.IO.Path.GetTempPath();
			form.GetElement1.Operate();
			// LastError starts with the error count, which is 2 after the second failure.
			Assert.StartsWith("2: GetElement1", form.ErrorCatcher1.LastError);
			// With AllowThrowExceptions set, the exception reaches the caller instead of the
			// catcher.
			form.GetElement1.AllowThrowExceptions = true;
			Assert.Throws<IndexOutOfRangeException>(() => form.GetElement1.Operate());
		}
	}
}
