/*
 * Checks the array blocks the way a program runs them. Blocks sit on a Rig form, and wires join a
 * data output to a sink property or a ControlOut to a ControlIn. Diagram.Initialize then connects
 * them. An AppendArray serves as data source, since Operate sends its OutputArray on DataReady,
 * and as a trigger, since its ControlOut runs a gated block. Record keeps what each event raise
 * shows, S turns arrays into text for comparison, and RunGated with ErrorOf runs one block once
 * and reads the caught error.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using TalroRix;
using TalroRix.Arrays;
using Xunit;

namespace TalroRix.Arrays.Tests
{
	/// <summary>
	/// A form as the designer writes one: its blocks B1..B4 and wires W1..W6 in public fields, an
	/// ErrorCatcher, joined by Diagram.Initialize. Each block is named after its field.
	/// </summary>
	public class Rig : Form
	{
		/// <summary>
		/// Blocks and wires are public fields, as the designer writes them; Rig fills them by
		/// reflection as B1..B4 and W1..W6, so a fifth block or seventh wire has no field to go in.
		/// </summary>
		public object B1, B2, B3, B4;
		public Wire W1, W2, W3, W4, W5, W6;
		public ErrorCatcher Errors = new ErrorCatcher();
		/// <summary>
		/// Counts Join calls so each new wire takes the next W field.
		/// </summary>
		private int m_nWires;

		/// <summary>
		/// Block i goes into field B(i+1) and gets that name as ControlName, so wire ends such as
		/// Form1.B1 and error prefixes such as B2 match.
		/// </summary>
		public Rig(params object[] blocks)
		{
			for (int i = 0; i < blocks.Length; i++)
			{
				GetType().GetField("B" + (i + 1)).SetValue(this, blocks[i]);
				((ITalroRix)blocks[i]).ControlName = "B" + (i + 1);
			}
		}

		/// <summary>
		/// Adds a wire: "B1.OutputArray" (or "B1" for a control signal) on trigger to "B2.InputArray".
		/// </summary>
		public Rig Join(string source, string trigger, string sink, int group = 1)
		{
			// A source with no dot splits into one part, so SourceProperty stays empty for control
			// signals; the sink must always name a property, or to[1] throws.
			string[] from = source.Split('.'), to = sink.Split('.');
			Wire wire = new Wire();
			wire.Source = "Form1." + from[0];
			wire.SourceProperty = from.Length > 1 ? from[1] : "";
			wire.TriggerEvent = trigger;
			wire.Sink = "Form1." + to[0];
			wire.SinkProperty = to[1];
			wire.SourceGroup = group;
			// The pre-increment makes the first Join fill W1.
			GetType().GetField("W" + ++m_nWires).SetValue(this, wire);
			return this;
		}

		/// <summary>
		/// Joins a ControlOut of source to ControlIn of sink, so the sink runs only on that signal.
		/// </summary>
		public Rig Gate(string source, string sink)
		{
			// Group PinGroup.ControlOut marks the control pin; data wires keep the default group
			// 1.
			return Join(source, "ControlOut", sink + ".ControlIn", PinGroup.ControlOut);
		}

		public Rig Start()
		{
			Diagram.Initialize(this);
			return this;
		}
	}

	public class ArrayBlockTests
	{
		#region Helpers

		/// <summary>
		/// Sets the input of a source AppendArray and runs it: it passes the array on DataReady.
		/// </summary>
		private static void Feed(AppendArray source, object value)
		{
			// The input is set first, so Operate passes this array on through DataReady and then
			// signals ControlOut to any gated block.
			source.InputArray = value;
			source.Operate();
		}

		/// <summary>
		/// "[1,2]" for a 1-D array, "[[1,2],[3,4]]" for a 2-D one.
		/// </summary>
		private static string S(object value)
		{
			// Non-arrays print as invariant text and null prints as null. Elements recurse, so an
			// object[] holding a null prints [3,null,5]. A 2-D array prints over dimension 0, for
			// example {{1,2},{3,4}} as [[1,2],[3,4]]. Only ranks 1 and 2 are handled.
			Array a = value as Array;
			if (a == null)
				return value == null ? "null" : Convert.ToString(value, CultureInfo.InvariantCulture);
			if (a.Rank == 1)
				return "[" + string.Join(",", a.Cast<object>().Select(S)) + "]";
			return "[" + string.Join(",", Enumerable.Range(0, a.GetLength(0)).Select(r =>
				"[" + string.Join(",", Enumerable.Range(0, a.GetLength(1)).Select(c => S(a.GetValue(r, c)))) + "]")) + "]";
		}

		/// <summary>
		/// Records what each raise of the block's event shows.
		/// </summary>
		private static List<string> Record(object block, string eventName, Func<string> what)
		{
			// The handler calls what() at each raise, so the list records the block's state at
			// that moment, not at the end. It attaches by reflection, so any block with an event
			// of that name works.
			var seen = new List<string>();
			block.GetType().GetEvent(eventName).AddEventHandler(block, new EventHandler(delegate { seen.Add(what()); }));
			return seen;
		}

		/// <summary>
		/// Wires the block as a sink whose ControlIn a second block drives, lets set give its inputs,
		/// then runs it once by that signal.
		/// </summary>
		private static Rig RunGated<T>(T block, Action<T> set) where T : Component
		{
			// go becomes B1 and the block B2, with go's ControlOut gated into the block's
			// ControlIn. set runs after Start, so the inputs are given with the wires in place,
			// and go.Operate then gives the single run.
			AppendArray go = new AppendArray();
			Rig rig = new Rig(go, block).Gate("B1", "B2").Start();
			set(block);
			go.Operate();
			return rig;
		}

		/// <summary>
		/// What the form's ErrorCatcher caught from one gated run; the block must not raise DataReady.
		/// </summary>
		private static string ErrorOf<T>(T block, Action<T> set) where T : Component
		{
			// Attached before the run so that any DataReady during it is seen; an error must come
			// with no data.
			var ready = Record(block, "DataReady", () => "");
			string error = RunGated(block, set).Errors.LastError;
			Assert.Empty(ready);
			return error;
		}

		#endregion

		#region One test per job

		[Fact]
		public void A1_AppendArrayAppendsRowsFilledWithFillValueAndClears()
		{
			// Only append's output is recorded, and only its gated ControlIn makes it output. The
			// two direct sets append [1,2,3] and [4,5], padded with FillValue 0 to width 3.
			// Feeding [6] adds a third row and fires the gate, so three rows go out and, by
			// default, the array clears. [7] then goes out alone, and ClearArray outputs null.
			AppendArray source = new AppendArray(), append = new AppendArray();
			append.FillValue = 0;
			new Rig(source, append).Join("B1.OutputArray", "DataReady", "B2.InputArray").Gate("B1", "B2").Start();
			var outputs = Record(append, "DataReady", () => S(append.OutputArray));

			append.InputArray = new double[] { 1, 2, 3 };
			append.InputArray = new double[,] { { 4, 5 } };
			Feed(source, new double[] { 6 });
			Feed(source, new double[] { 7 });
			append.ClearArray = true;

			Assert.Equal(new[] { "[[1,2,3],[4,5,0],[6,0,0]]", "[7]", "null" }, outputs);
		}

		[Fact]
		public void A2_InsertArrayInsertsAtArrayNumber()
		{
			// ClearOnOutput false keeps rows between runs. With the default ArrayNumber each row
			// goes in front, so [1,1] then [2,2] gives [[2,2],[1,1]]; ArrayNumber 1 then puts
			// [9,9] between them.
			AppendArray source = new AppendArray();
			InsertArray insert = new InsertArray();
			insert.ClearOnOutput = false;
			new Rig(source, insert).Join("B1.OutputArray", "DataReady", "B2.InputArray").Gate("B1", "B2").Start();

			Feed(source, new double[] { 1, 1 });
			Feed(source, new double[] { 2, 2 });
			insert.ArrayNumber = 1;
			Feed(source, new double[] { 9, 9 });

			Assert.Equal("[[2,2],[9,9],[1,1]]", S(insert.OutputArray));
		}

		[Fact]
		public void A3_CollectorCollectsNewValuesUntilControlIn()
		{
			// Each New value is collected. go's ControlOut outputs what has gathered since the
			// last output, so the second output holds only 5.
			AppendArray go = new AppendArray();
			Collector collector = new Collector();
			new Rig(go, collector).Gate("B1", "B2").Start();
			var outputs = Record(collector, "DataReady", () => S(collector.Array));

			collector.New = 3;
			collector.New = 1;
			collector.New = 4;
			go.Operate();
			collector.New = 5;
			go.Operate();

			Assert.Equal(new[] { "[3,1,4]", "[5]" }, outputs);
		}

		[Fact]
		public void A4_ConcatArrayJoinsTwoWiredArrays()
		{
			// Only second's ControlOut runs concat, so first is fed first; InputArray1 is then set
			// when the gate fires. Numbers and strings join into one array.
			AppendArray first = new AppendArray(), second = new AppendArray();
			ConcatArray concat = new ConcatArray();
			new Rig(first, second, concat).Join("B1.OutputArray", "DataReady", "B3.InputArray1")
				.Join("B2.OutputArray", "DataReady", "B3.InputArray2").Gate("B2", "B3").Start();

			Feed(first, new double[] { 1, 2 });
			Feed(second, new[] { "a", "b", "c" });

			Assert.Equal("[1,2,a,b,c]", S(concat.OutputArray));
		}

		[Fact]
		public void A5_GetElementReadsTheElementAtArrayIndex()
		{
			AppendArray source = new AppendArray();
			GetElement get = new GetElement();
			new Rig(source, get).Join("B1.OutputArray", "DataReady", "B2.Array").Gate("B1", "B2").Start();
			// ArrayIndex is set before the feed because the feed itself runs the block; index 2 of
			// [3,1,4,1,5] is 4.
			var outputs = Record(get, "DataReady", () => S(get.Element));

			get.ArrayIndex = 2;
			Feed(source, new double[] { 3, 1, 4, 1, 5 });

			Assert.Equal(new[] { "4" }, outputs);
		}

		[Fact]
		public void A6_GetIndexFindsEachMatchInTurnThenNotFound()
		{
			// Data comes from source, but only go (B3) is gated into find, so feeding just sets
			// the array. Each run carries on after the last match: index 1, then 3. The third run
			// finds no further 1 and raises NotFoundReady once.
			AppendArray source = new AppendArray(), go = new AppendArray();
			GetIndex find = new GetIndex();
			new Rig(source, find, go).Join("B1.OutputArray", "DataReady", "B2.InputArray").Gate("B3", "B2").Start();
			var found = Record(find, "DataReady", () => find.Index.ToString());
			var notFound = Record(find, "NotFoundReady", () => find.NotFound.ToString());

			find.SearchValue = 1;
			Feed(source, new double[] { 3, 1, 4, 1, 5 });
			go.Operate();
			go.Operate();
			go.Operate();

			Assert.Equal(new[] { "1", "3" }, found);
			Assert.Equal(new[] { "True" }, notFound);
		}

		[Fact]
		public void A7_GetRowColFindsRowAndColumnThenNotFound()
		{
			// 5 stands at the middle of the second row of {{3,1,4},{1,5,9}}, so both coordinates
			// are 1. The second run finds no other 5 and raises NotFoundReady.
			AppendArray source = new AppendArray(), go = new AppendArray();
			GetRowCol find = new GetRowCol();
			new Rig(source, find, go).Join("B1.OutputArray", "DataReady", "B2.InputArray").Gate("B3", "B2").Start();
			var found = Record(find, "DataReady", () => find.Row + "," + find.Column);
			var notFound = Record(find, "NotFoundReady", () => find.NotFound.ToString());

			find.SearchValue = 5;
			find.InputArray = new double[,] { { 3, 1, 4 }, { 1, 5, 9 } };
			go.Operate();
			go.Operate();

			// The block reads a 2-D array as [Column, Row].
			Assert.Equal(new[] { "1,1" }, found);
			Assert.Equal(new[] { "True" }, notFound);
		}

		[Fact]
		public void A8_SetElementWritesIntoACopyAndGrowsIt()
		{
			// Index 5 lies past the three elements, so the output grows to six elements with null
			// in the gaps. The input still reads [1,2,3].
			AppendArray source = new AppendArray();
			SetElement set = new SetElement();
			new Rig(source, set).Join("B1.OutputArray", "DataReady", "B2.ArrayIn").Gate("B1", "B2").Start();
			double[] input = { 1, 2, 3 };

			set.ArrayIndex = 5;
			set.Element = 9;
			Feed(source, input);

			Assert.Equal("[1,2,3,null,null,9]", S(set.ArrayOut));
			Assert.Equal("[1,2,3]", S(input));
		}

		[Fact]
		public void A9_SubArrayCutsStartToEndIndex()
		{
			// Both ends are inclusive: indexes 1 to 3 of [3,1,4,1,5] give the three elements
			// [1,4,1].
			AppendArray source = new AppendArray();
			SubArray sub = new SubArray();
			new Rig(source, sub).Join("B1.OutputArray", "DataReady", "B2.InputArray").Gate("B1", "B2").Start();

			sub.StartIndex = 1;
			sub.EndIndex = 3;
			Feed(source, new double[] { 3, 1, 4, 1, 5 });

			Assert.Equal("[1,4,1]", S(sub.OutputArray));
		}

		[Fact]
		public void A10_UnpackArrayGivesOneRowOfAppendedRows()
		{
			// source keeps its rows, so the second feed sends the whole [[1,2],[3,4]] to unpack;
			// only go runs unpack, and ArrayNumber 1 picks the second row.
			AppendArray source = new AppendArray(), go = new AppendArray();
			source.ClearOnOutput = false;
			UnpackArray unpack = new UnpackArray();
			new Rig(source, unpack, go).Join("B1.OutputArray", "DataReady", "B2.InputArray").Gate("B3", "B2").Start();

			unpack.ArrayNumber = 1;
			Feed(source, new double[] { 1, 2 });
			Feed(source, new double[] { 3, 4 });
			go.Operate();

			Assert.Equal("[3,4]", S(unpack.OutputArray));
		}

		#endregion

		#region Branches and errors

		[Fact]
		public void InsertArrayOverwritesWithinItsRowsAndInsertsPastThem()
		{
			AppendArray source = new AppendArray();
			InsertArray insert = new InsertArray();
			insert.ClearOnOutput = false;
			insert.FillValue = -1;
			new Rig(source, insert).Join("B1.OutputArray", "DataReady", "B2.InputArray").Gate("B1", "B2").Start();
			Feed(source, new double[] { 1, 1 });
			Feed(source, new double[] { 2, 2 });

			// Overwrite at the default ArrayNumber replaces the front row [2,2]. Because [7,7,7]
			// widens every row, the old [1,1] row is padded with FillValue to [1,1,-1].
			insert.Overwrite = true;
			Feed(source, new double[] { 7, 7, 7 });
			Assert.Equal("[[7,7,7],[1,1,-1]]", S(insert.OutputArray));

			// Row 3 lies past the two rows, so a filler row of -1 goes in at 2, then [5,-1,-1] at
			// 3.
			insert.ArrayNumber = 3;
			Feed(source, new double[] { 5 });
			Assert.Equal("[[7,7,7],[1,1,-1],[-1,-1,-1],[5,-1,-1]]", S(insert.OutputArray));
		}

		[Fact]
		public void OneAndTwoDimensionalArrays()
		{
			// ArrayNumber picks a row of a 2-D array, so row 1, index 2 of grid is 6. On a 1-D
			// array, GetElement treats ArrayNumber 1 as out of range. SetElement instead makes the
			// output 2-D, with the input as row 0 and a new row 1 holding only the element.
			double[,] grid = { { 1, 2, 3 }, { 4, 5, 6 } };
			double[] row = { 3, 1, 4, 1, 5 };

			GetElement get = new GetElement();
			RunGated(get, b => { b.Array = grid; b.ArrayNumber = 1; b.ArrayIndex = 2; });
			Assert.Equal(6.0, get.Element);
			Assert.Equal("1: B2: Index was outside the bounds of the array.", ErrorOf(new GetElement(), b => { b.Array = row; b.ArrayNumber = 1; }));

			SetElement set = new SetElement();
			RunGated(set, b => { b.ArrayIn = row; b.ArrayNumber = 1; b.ArrayIndex = 1; b.Element = 7; });
			Assert.Equal("[[3,1,4,1,5],[null,7,null,null,null]]", S(set.ArrayOut));

			SubArray sub = new SubArray();
			RunGated(sub, b => { b.InputArray = grid; b.ArrayNumber = 1; b.StartIndex = 0; b.EndIndex = 1; });
			Assert.Equal("[4,5]", S(sub.OutputArray));

			// The second set replaces the grid with a 1-D array, which UnpackArray refuses.
			Assert.Equal("1: B2: Type mismatch.", ErrorOf(new UnpackArray(), b => { b.InputArray = grid; b.InputArray = row; }));

			GetRowCol find = new GetRowCol();
			RunGated(find, b => { b.InputArray = row; b.SearchValue = 5; });
			// In a 1-D array the found index 4 comes out as Row, with Column 0.
			Assert.Equal("4,0", find.Row + "," + find.Column);
		}

		[Fact]
		public void SearchesReportNotFoundAndAnUnconvertibleValueAsAnError()
		{
			// 7 is not in the row, so the first run already misses. A string that cannot be
			// converted is an error instead, not a miss.
			double[] row = { 3, 1, 4, 1, 5 };
			GetIndex index = new GetIndex();
			var notFound = Record(index, "NotFoundReady", () => index.NotFound.ToString());
			RunGated(index, b => { b.InputArray = row; b.SearchValue = 7; });
			Assert.Equal(new[] { "True" }, notFound);

			GetRowCol rowCol = new GetRowCol();
			notFound = Record(rowCol, "NotFoundReady", () => rowCol.NotFound.ToString());
			RunGated(rowCol, b => { b.InputArray = new double[,] { { 1, 2 } }; b.SearchValue = 7; });
			Assert.Equal(new[] { "True" }, notFound);

			Assert.Equal("1: B2: Invalid data type.", ErrorOf(new GetIndex(), b => { b.InputArray = row; b.SearchValue = "x"; }));
			Assert.Equal("1: B2: Invalid data type.", ErrorOf(new GetRowCol(), b => { b.InputArray = row; b.SearchValue = "x"; }));

			// With AutoIncrement false each run searches from the start again, so index 1 repeats.
			GetIndex still = new GetIndex();
			still.AutoIncrement = false;
			var found = Record(still, "DataReady", () => still.Index.ToString());
			AppendArray go = new AppendArray();
			new Rig(go, still).Gate("B1", "B2").Start();
			still.InputArray = row;
			still.SearchValue = 1;
			go.Operate();
			go.Operate();
			Assert.Equal(new[] { "1", "1" }, found);
		}

		[Fact]
		public void AMistakeGivesTheBlocksOwnErrorThroughTheErrorCatcher()
		{
			double[] row = { 3, 1, 4 };
			// Every check runs a fresh block on a new Rig with its own ErrorCatcher, which is why
			// each message starts with 1.
			Assert.StartsWith("1: B2: Array property does not contain an array.", ErrorOf(new GetElement(), b => b.Array = null));
			// The runtime words these two.
			Assert.StartsWith("1: B2: Index", ErrorOf(new GetElement(), b => { b.Array = Grid(); b.ArrayNumber = 2; }));
			Assert.Equal("1: B2: InputArray is null", ErrorOf(new GetIndex(), b => b.InputArray = null));
			Assert.Equal("1: B2: SearchValue property contains an array.", ErrorOf(new GetIndex(), b => { b.InputArray = row; b.SearchValue = row; }));
			Assert.Equal("1: B2: InputArray property does not contain an array.", ErrorOf(new GetRowCol(), b => { b.InputArray = row; b.InputArray = 5; }));
			Assert.StartsWith("1: B2: Index", ErrorOf(new SetElement(), b => { b.GrowArray = false; b.ArrayIn = row; b.ArrayIndex = 3; }));
			Assert.StartsWith("1: B2: Array In property does not contain an array.", ErrorOf(new SetElement(), b => { b.GrowArray = false; b.ArrayIn = null; }));
			// EndIndex 3 reaches past the three elements. StartIndex 1, checked against the
			// default EndIndex, gives the order error instead.
			Assert.Equal("1: B2: Value out of range.", ErrorOf(new SubArray(), b => { b.InputArray = row; b.EndIndex = 3; }));
			Assert.Equal("1: B2: StartIndex must be less than EndIndex.", ErrorOf(new SubArray(), b => { b.InputArray = row; b.StartIndex = 1; }));
			Assert.Equal("1: B2: InputArray is null", ErrorOf(new SubArray(), b => b.InputArray = null));
			Assert.Equal("1: B2: Index was outside the bounds of the Array.", ErrorOf(new UnpackArray(), b => { b.InputArray = Grid(); b.ArrayNumber = 2; }));
			Assert.Equal("1: B2: Array1 property does not contain a one dimensional array.", ErrorOf(new ConcatArray(), b => { b.InputArray1 = Grid(); b.InputArray2 = row; }));
			Assert.Equal("1: B2: Array2 property does not contain an array.", ErrorOf(new ConcatArray(), b => { b.InputArray1 = row; b.InputArray2 = 5; }));
			// InputArray1 is never set, so it is reported as not an array.
			Assert.Equal("1: B2: Array1 property does not contain an array.", ErrorOf(new ConcatArray(), b => b.InputArray2 = row));
			// GetIndex reads one dimension; the runtime words this one.
			Assert.StartsWith("1: B2: Only", ErrorOf(new GetIndex(), b => { b.InputArray = Grid(); b.SearchValue = 3; }));

			// A 2-D input once refused is not joined when the other input comes later.
			ConcatArray concat = new ConcatArray();
			Rig rig = RunGated(concat, b => b.InputArray1 = Grid());
			concat.InputArray2 = row;
			((AppendArray)rig.B1).Operate();
			// The same rig's catcher took both errors, so this one is numbered 2.
			Assert.Equal("2: B2: Array1 property does not contain an array.", rig.Errors.LastError);
		}

		[Fact]
		public void SearchesSkipNullElements()
		{
			// Null elements are passed over: 5 is found at index 2 of {3, null, 5}, which
			// GetRowCol reports as Row 2, Column 0.
			object[] row = { 3, null, 5 };
			GetIndex index = new GetIndex();
			RunGated(index, b => { b.InputArray = row; b.SearchValue = 5; });
			Assert.Equal(2, index.Index);

			GetRowCol rowCol = new GetRowCol();
			RunGated(rowCol, b => { b.InputArray = row; b.SearchValue = 5; });
			Assert.Equal("2,0", rowCol.Row + "," + rowCol.Column);

			AppendArray source = new AppendArray();
			source.ClearOnOutput = false;
			GetRowCol grid = new GetRowCol();
			grid.SearchValue = 5;
			// Each feed grows source by one row and runs grid through the gate, so the last run
			// searches the padded two-row array.
			new Rig(source, grid).Join("B1.OutputArray", "DataReady", "B2.InputArray").Gate("B1", "B2").Start();
			Feed(source, new double[] { 1 });
			Feed(source, new double[] { 2, 5 });
			// The default fill is null: [[1,null],[2,5]], read as [Column, Row].
			Assert.Equal("1,1", grid.Row + "," + grid.Column);
		}

		[Fact]
		public void SearchesStepOnWhenTheSameValueIsSetEachRun()
		{
			// Both searches share one array. Setting the same SearchValue again before each run
			// does not restart them: they find 1, then 3, and the third run finds nothing, so each
			// raises DataReady twice.
			AppendArray go = new AppendArray();
			GetIndex index = new GetIndex();
			GetRowCol rowCol = new GetRowCol();
			new Rig(go, index, rowCol).Gate("B1", "B2").Gate("B1", "B3").Start();
			index.InputArray = rowCol.InputArray = new double[] { 3, 1, 4, 1, 5 };
			var indexes = Record(index, "DataReady", () => index.Index.ToString());
			var rows = Record(rowCol, "DataReady", () => rowCol.Row.ToString());

			for (int i = 0; i < 3; i++)
			{
				index.SearchValue = rowCol.SearchValue = 1;
				go.Operate();
			}

			Assert.Equal(new[] { "1", "3" }, indexes);
			Assert.Equal(new[] { "1", "3" }, rows);
		}

		/// <summary>
		/// Builds a new 2x2 array on each call.
		/// </summary>
		private static double[,] Grid()
		{
			return new double[,] { { 1, 2 }, { 3, 4 } };
		}

		#endregion
	}
}
