/*
 * Tests for the UI controls, each built on a PanelForm whose wires are filled in by ChainForm.Join
 * and then handed to Diagram.Initialize. The tests set a source control's property and check that
 * the wired sinks receive the value. Pixels checks what the controls actually draw.
 * ClickableSwitch opens the protected click path of a ToggleSwitch to a test. The parsing theory
 * switches the thread to the invariant culture and restores the caller's culture in a finally
 * block.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Threading;
using System.Windows.Forms;
using TalroRix;
using TalroRix.UI;
using TalroRix.VI;
using Xunit;

namespace TalroRix.Tests
{
	/// <summary>
	/// The controls joined as the program joins them: a channel's NumericText into its BarMeter
	/// and StripChart, the clear button into the chart's Reset, a text source into a TextBox.
	/// </summary>
	public class PanelForm : Form
	{
		public NumericText NumericText1 = new NumericText();
		public BarMeter BarMeter1 = new BarMeter();
		public StripChart StripChart1 = new StripChart();
		public TalroRix.UI.Button Button2 = new TalroRix.UI.Button();
		public TalroRix.UI.TextBox TextBox2 = new TalroRix.UI.TextBox();
		public TalroRix.UI.TextBox TextBox1 = new TalroRix.UI.TextBox();
		/// <summary>
		/// Cover is laid over the other controls, so a test click has to go through PerformClick
		/// rather than through the screen.
		/// </summary>
		public Panel Cover = new Panel();
		public Wire Wire7 = new Wire();
		public Wire Wire17 = new Wire();
		public Wire Wire28 = new Wire();
		public Wire Wire3 = new Wire();

		public PanelForm()
		{
			Controls.AddRange(new Control[] { Cover, NumericText1, BarMeter1, StripChart1, Button2, TextBox1, TextBox2 });
			Cover.Bounds = new Rectangle(0, 0, 400, 400);
			Cover.BringToFront();
			// All four joins use group 1; Join only fills the wire's fields.
			ChainForm.Join(Wire7, "NumericText1", "Value", "DataReady", "BarMeter1", "Value", 1);
			ChainForm.Join(Wire17, "NumericText1", "Value", "DataReady", "StripChart1", "Value", 1);
			ChainForm.Join(Wire28, "Button2", "Value", "DataReady", "StripChart1", "Reset", 1);
			ChainForm.Join(Wire3, "TextBox2", "Text", "DataReady", "TextBox1", "InputText", 1);
			// Runs last, once every wire holds its source and sink names.
			Diagram.Initialize(this);
		}

		/// <summary>
		/// How many pixels of the colour the control draws.
		/// </summary>
		public static int Pixels(Control control, Color color)
		{
			// Colours are compared by ToArgb, so alpha must match as well as red, green and blue.
			int count = 0;
			using (Bitmap bitmap = new Bitmap(control.Width, control.Height))
			{
				control.DrawToBitmap(bitmap, new Rectangle(Point.Empty, control.Size));
				for (int x = 0; x < bitmap.Width; x++)
					for (int y = 0; y < bitmap.Height; y++)
						if (bitmap.GetPixel(x, y).ToArgb() == color.ToArgb())
							count++;
			}
			return count;
		}
	}

	/// <summary>
	/// A switch the test can click.
	/// </summary>
	public class ClickableSwitch : ToggleSwitch
	{
		/// <summary>
		/// OnClick is protected, so a test cannot otherwise reach it from outside the class.
		/// </summary>
		public void ClickIt()
		{
			OnClick(EventArgs.Empty);
		}
	}

	public class ControlTests
	{
		[Fact]
		public void ANumberInNumericTextReachesItsBarMeterAndStripChart()
		{
			PanelForm form = new PanelForm();
			form.BarMeter1.BarColor = Color.Blue;

			// A double goes in here and an int below, while the asserts read a decimal from the
			// BarMeter and a double from the StripChart, so the value changes type along the
			// wires.
			form.NumericText1.InputText = 20.0;
			int short20 = PanelForm.Pixels(form.BarMeter1, Color.Blue);
			form.NumericText1.InputText = 60;

			Assert.Equal(60m, form.BarMeter1.Value);
			Assert.Equal(60.0, form.StripChart1.Value);
			// 60 against 20 is three times the value, so the blue area should be about three times
			// as large; the 2.5 to 3.5 range allows for edge pixels.
			Assert.InRange(PanelForm.Pixels(form.BarMeter1, Color.Blue), 2.5 * short20, 3.5 * short20);
			// More than 20 red pixels is taken as a drawn trace.
			Assert.True(PanelForm.Pixels(form.StripChart1, Color.Red) > 20);
		}

		[Fact]
		public void TheCoveredClearButtonClicksAndItsValueResetsTheChart()
		{
			PanelForm form = new PanelForm();
			List<string> order = new List<string>();
			form.Button2.Click += delegate { order.Add("Click"); };
			form.Button2.PostRunBlock += delegate { order.Add("PostRunBlock"); };
			form.Button2.DataReady += delegate { order.Add("DataReady"); };
			// Two values put a trace on the chart before the clear.
			form.NumericText1.InputText = 30.0;
			form.NumericText1.InputText = 70.0;

			form.Button2.PerformClick();

			Assert.Equal(new[] { "Click", "PostRunBlock", "DataReady" }, order);
			// Wire28 passed the button's value to the chart's Reset, so no red trace is left.
			Assert.Equal(0, PanelForm.Pixels(form.StripChart1, Color.Red));
			// A disabled button raises none of the three events, so the count stays at 3.
			form.Button2.Enabled = false;
			form.Button2.PerformClick();
			Assert.Equal(3, order.Count);
		}

		[Fact]
		public void TextSetInCodePassesAtOnceIntoTheWiredTextBox()
		{
			PanelForm form = new PanelForm();
			List<string> passed = new List<string>();
			// The handler reads TextBox1.Text when DataReady is raised, so it records the text
			// that was actually passed.
			form.TextBox1.DataReady += delegate { passed.Add(form.TextBox1.Text); };

			// Text is set in code, with no typing, yet Wire3 fires at once.
			form.TextBox2.Text = "B1;10;20;";

			Assert.Equal("B1;10;20;", form.TextBox1.InputText);
			Assert.Equal(new[] { "B1;10;20;" }, passed);
		}

		[Fact]
		public void AClickFlipsAnEnabledSwitchThenRaisesClickAndPostRunBlock()
		{
			ClickableSwitch toggle = new ClickableSwitch();
			List<string> order = new List<string>();
			// Each handler records OutputValue at the moment of its event; True in both entries
			// shows the flip happens before Click.
			toggle.Click += delegate { order.Add("Click " + toggle.OutputValue); };
			toggle.PostRunBlock += delegate { order.Add("PostRunBlock " + toggle.OutputValue); };

			toggle.ClickIt();
			Assert.Equal(new[] { "Click True", "PostRunBlock True" }, order);

			// When disabled, a click does not flip the switch, but InputValue still sets the
			// output.
			toggle.Enabled = false;
			toggle.ClickIt();
			Assert.True(toggle.OutputValue);
			toggle.InputValue = false;
			Assert.False(toggle.OutputValue);
		}

		/// <summary>
		/// allow holds the words that turn on each parser option; a null expected value means the
		/// input is rejected.
		/// </summary>
		[Theory]
		[InlineData("12.5", "", 12.5)]
		[InlineData(" -3 ", "", -3.0)]
		[InlineData("1,234.5", "formatted", 1234.5)]
		[InlineData("0x1F", "hex", 31.0)]
		[InlineData("FF", "hex", 255.0)]
		[InlineData("2000-01-02", "date", 36527.0)]
		[InlineData("1,234.5", "", null)]
		[InlineData("0x1F", "", null)]
		[InlineData("2000-01-02", "", null)]
		[InlineData("xyz", "hex formatted date", null)]
		public void NumericTextParsesWhatItIsAllowedAndShowsBadInput(string input, string allow, double? expected)
		{
			// Under the invariant culture, "1,234.5" reads the comma as a thousands separator and
			// the dot as the decimal point.
			CultureInfo culture = Thread.CurrentThread.CurrentCulture;
			Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture;
			try
			{
				NumericText box = new NumericText();
				box.BackColor = Color.White;
				box.BadInputBackColor = Color.Yellow;
				box.AllowHex = allow.Contains("hex");
				box.AllowFormattedNumeric = allow.Contains("formatted");
				box.AllowDateTime = allow.Contains("date");
				// A known earlier value: rejected input must leave Value at 5 and raise no
				// DataReady.
				box.InputText = 5;
				List<double> passed = new List<double>();
				box.DataReady += delegate { passed.Add(box.Value); };

				box.InputText = input;

				// The text is shown trimmed even when the input is bad, so " -3 " shows as "-3".
				Assert.Equal(input.Trim(), box.Text);
				// The first child control carries the background that turns yellow on bad input.
				Assert.Equal(expected.HasValue ? Color.White : Color.Yellow, box.Controls[0].BackColor);
				Assert.Equal(expected.HasValue ? new[] { expected.Value } : new double[0], passed);
				Assert.Equal(expected.HasValue ? expected.Value : 5.0, box.Value);
			}
			finally
			{
				Thread.CurrentThread.CurrentCulture = culture;
			}
		}
	}
}
