/*
 * Runs each directory block against the seeded test directory from DirectoryFixture, one fixture
 * shared by the whole class through IClassFixture. Each test builds a DirectoryForm, adds at most
 * two wires with Join, and calls Start so Diagram.Initialize connects them. It then drives the
 * source block by Operate, a tree selection or ControlIn. Finally it asserts on the sink's
 * properties, on the directory read back through new DirectoryEntry objects, or on the text
 * ErrorCatcher1 caught. The first region has one test per block job; the second checks filter
 * building, overwrite versus add, and missing entries.
 */
using System;
using System.DirectoryServices;
using System.Linq;
using System.Windows.Forms;
using TalroRix;
using TalroRix.ADSI;
using Xunit;

namespace TalroRix.ADSI.Tests
{
	/// <summary>
	/// The directory blocks against the seeded test directory, wired on a form as a program wires
	/// them. Each test changes only entries or values that no other test reads.
	/// </summary>
	public class DirectoryBlockTests : IClassFixture<DirectoryFixture>
	{
		/// <summary>
		/// The shared fixture: At and Entry build every path under its Base, so the tests follow
		/// whichever directory the fixture chose.
		/// </summary>
		private readonly DirectoryFixture d;

		public DirectoryBlockTests(DirectoryFixture fixture)
		{
			d = fixture;
		}

		/// <summary>
		/// Returns the first child whose text matches exactly; First throws when none does, so a
		/// missing node fails the test at the lookup rather than at a later assert.
		/// </summary>
		private static TreeNode Node(TreeNodeCollection nodes, string text)
		{
			return nodes.Cast<TreeNode>().First(n => n.Text == text);
		}

		#region One test per job

		/// <summary>
		/// Fill shows the form before setting Path, since the tree selects only once shown; the
		/// root node carries the relative name, and its first child is a Path line, compared with
		/// ignoreCase true.
		/// </summary>
		[Fact]
		public void D1_TheTreeFillsFromPathAndASelectionGivesTheEntry()
		{
			using (DirectoryForm form = new DirectoryForm().Join("ADSITreeView1.SelectedEntry", "EntrySelected", "ReadEntry1.Entry"))
			{
				form.ReadEntry1.PropertyName = "mail";
				form.Start();
				ADSITreeView tree = form.Fill(d.At("ou=People"));

				TreeNode root = tree.Nodes[0];
				Assert.Equal("ou=People", root.Text);
				Assert.Equal("Path: " + d.At("ou=People"), root.Nodes[0].Text, true);
				TreeNode alice = Node(root.Nodes, "cn=Alice Archer");
				Assert.Contains("Class: inetOrgPerson", alice.Nodes.Cast<TreeNode>().Select(n => n.Text));

				// A detail line selects the entry it belongs to.
				tree.SelectedNode = Node(Node(alice.Nodes, "Properties").Nodes, "sn: Archer");
				Assert.Equal("sn: Archer", tree.SelectedText);
				Assert.Equal("cn=Alice Archer", tree.SelectedEntryName);
				Assert.Equal("alice@example.test", tree.SelectedEntry.Properties["mail"][0]);
				// No Operate is called on ReadEntry1: the EntrySelected wire alone sets its Entry,
				// and with PropertyName mail already set its Value follows.
				Assert.Equal("alice@example.test", form.ReadEntry1.Value);
			}
		}

		/// <summary>
		/// Chain of two blocks: ReadEntry1 reads givenName from one entry, and DataReady carries
		/// that value into SearchValue. The search builds its filter from SearchField and the wired
		/// value and runs on it.
		/// </summary>
		[Fact]
		public void D2_ASearchGivesEntriesAndCount()
		{
			// A value read from one entry is searched for: people whose givenName is Bob's.
			using (DirectoryForm form = new DirectoryForm().Join("ReadEntry1.Value", "DataReady", "ADSISearch1.SearchValue"))
			{
				// Counts DataReady raises; the expected 1 shows that the one wired value gave
				// exactly one search result event.
				int ready = 0;
				form.ADSISearch1.DataReady += delegate { ready++; };
				form.ADSISearch1.Path = d.At("ou=People");
				form.ADSISearch1.SearchField = "givenName";
				form.ReadEntry1.Entry = d.Entry("cn=Bob Baker,ou=People");
				form.ReadEntry1.PropertyName = "givenName";
				form.Start();
				// Only ReadEntry1 is run directly; the search must be set off through the wire.
				form.ReadEntry1.Operate();

				Assert.Equal("(givenName=Bob)", form.ADSISearch1.SearchString);
				Assert.Equal(1, form.ADSISearch1.Count);
				Assert.Equal("cn=Bob Baker", ((DirectoryEntry[])form.ADSISearch1.Entries)[0].Name);
				Assert.Equal(1, ready);
			}
		}

		/// <summary>
		/// After the tree selection sets Entry, a change of PropertyName alone is expected to
		/// change Value: a single-valued property gives the value itself, a multi-valued one the
		/// whole PropertyValueCollection.
		/// </summary>
		[Fact]
		public void D3_ReadEntryGivesOneValueOrAllValuesAndTheName()
		{
			using (DirectoryForm form = new DirectoryForm().Join("ADSITreeView1.SelectedEntry", "EntrySelected", "ReadEntry1.Entry"))
			{
				form.ReadEntry1.PropertyName = "sn";
				form.Start();
				form.Fill(d.At("ou=People"));
				form.ADSITreeView1.SelectedNode = Node(form.ADSITreeView1.Nodes[0].Nodes, "cn=Carol Clark");
				Assert.Equal("Clark", form.ReadEntry1.Value);
				Assert.Equal("cn=Carol Clark", form.ReadEntry1.EntryName);

				// No Operate or new selection follows this line; Value is read again straight
				// after PropertyName changes.
				form.ReadEntry1.PropertyName = "mail";
				Assert.Equal(new object[] { "carol@example.test", "c.clark@example.test" },
					((PropertyValueCollection)form.ReadEntry1.Value).Cast<object>().ToArray());
			}
		}

		/// <summary>
		/// The description read from one entry crosses the wire into WriteEntry1, which overwrites
		/// the description of another entry; the result is read back through a new DirectoryEntry.
		/// </summary>
		[Fact]
		public void D4_WriteEntryOverwritesWithAValueReadElsewhere()
		{
			using (DirectoryForm form = new DirectoryForm().Join("ReadEntry1.Value", "DataReady", "WriteEntry1.Value"))
			{
				form.ReadEntry1.Entry = d.Entry("cn=Alice Archer,ou=People");
				form.ReadEntry1.PropertyName = "description";
				form.WriteEntry1.Entry = d.Entry("cn=Bob Baker,ou=People");
				form.WriteEntry1.PropertyName = "description";
				form.Start();
				form.ReadEntry1.Operate();

				Assert.Equal("No Errors", form.WriteEntry1.Status);
				Assert.Equal("Lab technician", d.Entry("cn=Bob Baker,ou=People").Properties["description"][0]);
			}
		}

		/// <summary>
		/// Selecting a node sends its entry into ParentEntry, which runs the copy; the entry to
		/// copy is found under Path by SearchField and SearchValue. The copy keeps the found
		/// entry's relative name and properties under the new parent.
		/// </summary>
		[Fact]
		public void D5_CopyEntryCopiesTheFoundEntryUnderTheSelectedParent()
		{
			using (DirectoryForm form = new DirectoryForm().Join("ADSITreeView1.SelectedEntry", "EntrySelected", "CopyEntry1.ParentEntry"))
			{
				int ready = 0;
				form.CopyEntry1.DataReady += delegate { ready++; };
				form.CopyEntry1.Path = d.At("ou=People");
				form.CopyEntry1.SearchField = "cn";
				form.CopyEntry1.SearchValue = "Alice Archer";
				form.Start();
				// Filling from Base makes ou=Groups a direct child of the root node.
				form.Fill(d.Base);
				form.ADSITreeView1.SelectedNode = Node(form.ADSITreeView1.Nodes[0].Nodes, "ou=Groups");

				Assert.Equal(1, ready);
				DirectoryEntry copy = d.Entry("cn=Alice Archer,ou=Groups");
				Assert.Equal("alice@example.test", copy.Properties["mail"][0]);
				Assert.Equal("Archer", copy.Properties["sn"][0]);
			}
		}

		/// <summary>
		/// ClearProperties runs after the first AddProperty, so the mail pair is dropped and only
		/// sn is kept. Together with the description in PropertyArray, these are what reach the new
		/// entry. ControlIn, which the ControlOut wire gates, creates the entry. Its DataReady then
		/// sends Entry to ReadEntry1, which reads sn.
		/// </summary>
		[Fact]
		public void D6_CreateEntryCreatesTheEntryWithItsPropertiesAndActions()
		{
			using (DirectoryForm form = new DirectoryForm().Join("CreateEntry1.Entry", "DataReady", "ReadEntry1.Entry")
				.Join("ADSISearch1", "ControlOut", "CreateEntry1.ControlIn", PinGroup.ControlOut))
			{
				CreateEntry create = form.CreateEntry1;
				create.Path = d.At("ou=People");
				create.ClassName = "inetOrgPerson";
				create.PropertyArray.Add(new PropertyStruct("description", "", true));
				form.ReadEntry1.PropertyName = "sn";
				form.Start();

				create.PropertyName = "mail";
				create.PropertyValue = "dropped@example.test";
				create.AddProperty = true;
				create.ClearProperties = true;
				create.PropertyName = "sn";
				create.PropertyValue = "Doe";
				create.AddProperty = true;
				// The timer starts before ShowPropertyPage is set, so it is already polling when
				// the dialog that this setting opens appears; it types the description and clicks
				// OK.
				DirectoryForm.OnDialog<PropertyPage>(page => page.Controls.OfType<TextBox>().Single().Text = "Visitor");
				create.ShowPropertyPage = true;
				create.EntryName = "cn=Dave Doe";
				// Setting EntryName alone creates nothing.
				Assert.Null(create.Entry);
				create.ControlIn = true;

				Assert.Equal("Doe", form.ReadEntry1.Value);
				DirectoryEntry dave = d.Entry("cn=Dave Doe,ou=People");
				Assert.Equal("Visitor", dave.Properties["description"][0]);
				// mail is empty because ClearProperties ran after it was added.
				Assert.Empty(dave.Properties["mail"]);
			}
		}

		/// <summary>
		/// ShowPropertyPages opens CreateEntryPpg loaded with the block's current values; shownPath
		/// proves Path was passed in. OK copies the edited values back, and the call returns true.
		/// </summary>
		[Fact]
		public void D7_TheEditorOpensCreateEntryPpgAndOkCopiesTheValuesBack()
		{
			using (DirectoryForm form = new DirectoryForm().Join("ADSISearch1", "ControlOut", "CreateEntry1.ControlIn", PinGroup.ControlOut))
			{
				CreateEntry create = form.CreateEntry1;
				create.Path = d.Base;
				form.Start();
				string shownPath = null;
				DirectoryForm.OnDialog<CreateEntryPpg>(ppg =>
				{
					shownPath = ppg.Path;
					ppg.EntryName = "ou=Visitors";
					ppg.ClassName = "organizationalUnit";
					ppg.ButtonText = "New unit";
				});
				Assert.True(((ITalroRix)create).ShowPropertyPages());

				Assert.Equal(d.Base, shownPath);
				Assert.Equal("ou=Visitors", create.EntryName);
				Assert.Equal("organizationalUnit", create.ClassName);
				Assert.Equal("New unit", create.ButtonText);
				// ControlIn then creates the unit under Base with the name and class copied back
				// from the dialog.
				create.ControlIn = true;
				Assert.Equal("organizationalUnit", d.Entry("ou=Visitors").SchemaClassName);
			}
		}

		#endregion

		#region Branches

		/// <summary>
		/// A non-empty SearchString is used as given. Once emptied, the filter is built from
		/// SearchField and SearchValue. A later value replaces the earlier one inside that built
		/// string instead of adding a second term.
		/// </summary>
		[Fact]
		public void ASearchTakesAStringOrAFieldAndValue()
		{
			using (DirectoryForm form = new DirectoryForm().Start())
			{
				ADSISearch search = form.ADSISearch1;
				search.Path = d.At("ou=People");
				search.SearchString = "(|(sn=Clark)(sn=Baker))";
				search.Operate();
				// Both surnames in the OR filter match one person each.
				Assert.Equal(2, search.Count);

				search.SearchString = "";
				search.SearchField = "sn";
				search.SearchValue = "Clark";
				search.Operate();
				Assert.Equal("cn=Carol Clark", ((DirectoryEntry[])search.Entries).Single().Name);

				// A new value replaces the old one in the string the field built.
				search.SearchValue = "Baker";
				search.Operate();
				Assert.Equal("(sn=Baker)", search.SearchString);
				Assert.Equal("cn=Bob Baker", ((DirectoryEntry[])search.Entries).Single().Name);
			}
		}

		/// <summary>
		/// When the field name shows only inside another value, the search is expected to put a new
		/// term for the field in front of the existing filter with an AND. It does not edit text
		/// inside that filter. The CopyEntry part checks the same rule for the parent search.
		/// </summary>
		[Fact]
		public void AFieldNamedOnlyInsideAnotherTermGetsATermOfItsOwn()
		{
			using (DirectoryForm form = new DirectoryForm().Start())
			{
				// "dc" stands in the filter only inside the value "dcObject".
				ADSISearch search = form.ADSISearch1;
				search.Path = d.Base;
				search.SearchString = "(objectClass=dcObject)";
				search.SearchField = "dc";
				search.SearchValue = "example";
				search.Operate();
				Assert.Equal("(&(dc=example)(objectClass=dcObject))", search.SearchString);
				Assert.Equal(1, search.Count);

				CopyEntry copy = form.CopyEntry1;
				copy.Path = d.At("ou=People");
				copy.SearchField = "sn";
				copy.SearchValue = "Clark";
				copy.ParentPath = d.Base;
				copy.ParentSearchString = "(objectClass=dcObject)";
				copy.ParentSearchField = "dc";
				copy.ParentSearchValue = "example";
				copy.Operate();
				// The copy lands straight under Base, since the parent filter found the base entry
				// itself.
				Assert.Equal("Clark", d.Entry("cn=Carol Clark").Properties["sn"][0]);
			}
		}

		/// <summary>
		/// The default mode overwrites, so the list becomes just the new number. Add appends, so
		/// the count goes to 2, and a double is stored as the text 17.5.
		/// </summary>
		[Fact]
		public void WriteEntryOverwritesTheFirstValueOrAddsOne()
		{
			using (DirectoryForm form = new DirectoryForm().Start())
			{
				WriteEntry write = form.WriteEntry1;
				write.Entry = d.Entry("cn=Bob Baker,ou=People");
				write.PropertyName = "telephoneNumber";
				write.Value = "+1 555 0199";
				write.Operate();
				Assert.Equal(new object[] { "+1 555 0199" }, d.Entry("cn=Bob Baker,ou=People").Properties["telephoneNumber"].Cast<object>().ToArray());

				write.OverwriteOrAdd = WriteEntry.WriteType.Add;
				write.Value = "+1 555 0100";
				write.Operate();
				Assert.Equal(2, d.Entry("cn=Bob Baker,ou=People").Properties["telephoneNumber"].Count);
				// A number, as a wired NumericText sends it, goes as its text.
				write.Value = 17.5;
				write.Operate();
				Assert.Contains("17.5", d.Entry("cn=Bob Baker,ou=People").Properties["telephoneNumber"].Cast<object>());
			}
		}

		/// <summary>
		/// Each block reports the missing path through ErrorCatcher1 with its own ControlName and
		/// wording. None raises DataReady, so the one shared counter stays at 0.
		/// </summary>
		[Fact]
		public void AMissingEntryGivesEachBlocksOwnErrorAndNoData()
		{
			using (DirectoryForm form = new DirectoryForm().Start())
			{
				string missing = d.At("ou=Nowhere");
				int ready = 0;
				EventHandler count = delegate { ready++; };
				form.ReadEntry1.DataReady += count;
				form.ADSISearch1.DataReady += count;
				form.CopyEntry1.DataReady += count;
				form.CreateEntry1.DataReady += count;

				form.ADSITreeView1.Path = missing;
				form.ADSITreeView1.Operate();
				Assert.Contains("ADSITreeView1: The Path, " + missing + ", could not be found", form.ErrorCatcher1.LastError);

				form.ReadEntry1.Entry = new DirectoryEntry(missing);
				form.ReadEntry1.PropertyName = "ou";
				form.ReadEntry1.Operate();
				Assert.Contains("ReadEntry1: There is no such object on the server", form.ErrorCatcher1.LastError);

				form.ADSISearch1.Path = missing;
				form.ADSISearch1.Operate();
				Assert.Contains("ADSISearch1: No Such Object", form.ErrorCatcher1.LastError);

				form.CopyEntry1.Path = d.At("ou=People");
				form.CopyEntry1.SearchString = "(cn=Nobody)";
				form.CopyEntry1.Operate();
				Assert.Contains("CopyEntry1: No entry under " + d.At("ou=People") + " matches (cn=Nobody).", form.ErrorCatcher1.LastError);

				form.CreateEntry1.Path = missing;
				form.CreateEntry1.EntryName = "ou=Inside";
				form.CreateEntry1.ClassName = "organizationalUnit";
				form.CreateEntry1.Operate();
				// The number before the block name counts the errors this form's catcher has
				// taken; CreateEntry1's is the fifth, after the four above.
				Assert.StartsWith("5: CreateEntry1: ", form.ErrorCatcher1.LastError);
				Assert.Equal(0, ready);
			}
		}

		#endregion
	}
}
