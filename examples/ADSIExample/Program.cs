namespace ADSIExample
{
	using System;
	using System.Windows.Forms;
	using TalroRix;
	using TalroRix.ADSI;

	/// <summary>
	/// A form wiring three directory blocks: ADSISearch1 searches under the path, then its ControlOut
	/// lets ADSITreeView1 fill from the same path; selecting an entry in the tree hands it to
	/// ReadEntry1, which reads one property of it.
	/// </summary>
	public class ADSIForm : Form
	{
		public ADSISearch ADSISearch1 = new ADSISearch();
		public ADSITreeView ADSITreeView1 = new ADSITreeView();
		public ReadEntry ReadEntry1 = new ReadEntry();
		public ErrorCatcher ErrorCatcher1 = new ErrorCatcher();
		public Wire Wire1 = new Wire { Source = "Form1.ADSISearch1", TriggerEvent = "ControlOut",
			Sink = "Form1.ADSITreeView1", SinkProperty = "ControlIn", SourceGroup = PinGroup.ControlOut };
		public Wire Wire2 = new Wire { Source = "Form1.ADSITreeView1", SourceProperty = "SelectedEntry", TriggerEvent = "EntrySelected",
			Sink = "Form1.ReadEntry1", SinkProperty = "Entry", SourceGroup = PinGroup.Output };

		public ADSIForm()
		{
			Name = "Form1";
			Text = "ADSIExample";
			ClientSize = new System.Drawing.Size(480, 400);
			ADSISearch1.ControlName = "ADSISearch1";
			ADSITreeView1.ControlName = "ADSITreeView1";
			ReadEntry1.ControlName = "ReadEntry1";
			ADSITreeView1.Dock = DockStyle.Fill;
			Controls.Add(ADSITreeView1);
		}
	}

	public class Program
	{
		/// <summary>
		/// ADSIExample &lt;LDAP path&gt; [&lt;search string&gt; [&lt;property&gt;]] [--show]: prints the entries
		/// the search finds, then selects each entry of the tree and prints the property ReadEntry1
		/// reads. With --show the form stays open. Errors print as the form's ErrorCatcher shows them.
		/// </summary>
		[STAThread]
		public static int Main(string[] args)
		{
			bool show = Array.IndexOf(args, "--show") >= 0;
			args = Array.FindAll(args, a => a != "--show");
			if (args.Length == 0)
			{
				Console.WriteLine("usage: ADSIExample <LDAP path> [<search string> [<property>]] [--show]");
				return 1;
			}

			ADSIForm form = new ADSIForm();
			form.ADSISearch1.DataReady += delegate
			{
				Console.WriteLine("ADSISearch1.Count: " + form.ADSISearch1.Count);
				foreach (System.DirectoryServices.DirectoryEntry entry in (Array)form.ADSISearch1.Entries)
					Console.WriteLine("  " + entry.Path);
			};
			form.ReadEntry1.DataReady += delegate
			{
				System.Collections.IEnumerable values = form.ReadEntry1.Value as System.DirectoryServices.PropertyValueCollection;
				Console.WriteLine("ReadEntry1: " + form.ReadEntry1.EntryName + ": " + form.ReadEntry1.PropertyName + " = "
					+ (values == null ? form.ReadEntry1.Value : string.Join(", ", System.Linq.Enumerable.Cast<object>(values))));
			};
			form.ErrorCatcher1.TextChanged += delegate { Console.WriteLine("ErrorCatcher1: " + form.ErrorCatcher1.LastError); };
			// Inputs are set before the diagram is joined, as a designer's InitializeComponent does.
			form.ReadEntry1.PropertyName = args.Length > 2 ? args[2] : "description";
			form.ADSITreeView1.Path = args[0];
			form.ADSISearch1.Path = args[0];
			form.ADSISearch1.SearchString = args.Length > 1 ? args[1] : "(objectClass=*)";
			Diagram.Initialize(form);
			form.Show();
			form.ADSISearch1.Operate();

			if (form.ADSITreeView1.Nodes.Count > 0)
			{
				Console.WriteLine("ADSITreeView1 root: " + form.ADSITreeView1.Nodes[0].Text + " (" + form.ADSITreeView1.Nodes[0].Nodes.Count + " nodes under it)");
				SelectEntries(form.ADSITreeView1, form.ADSITreeView1.Nodes);
				form.ADSITreeView1.Nodes[0].Expand();
			}
			if (show)
				Application.Run(form);
			return 0;
		}

		/// <summary>
		/// Selects every node that stands for an entry, as a user clicking through the tree would.
		/// </summary>
		private static void SelectEntries(TreeView tree, TreeNodeCollection nodes)
		{
			foreach (TreeNode node in nodes)
				if (((ObjectNode)node).NodeObject != null)
				{
					tree.SelectedNode = node;
					SelectEntries(tree, node.Nodes);
				}
		}
	}
}
