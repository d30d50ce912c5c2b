using System;
using System.Collections;
using System.DirectoryServices;
using System.Drawing;
using System.Windows.Forms;
using System.Reflection;
using System.ComponentModel.Design.Serialization;
using System.ComponentModel;
using System.Resources;
using TalroRix;

namespace TalroRix.ADSI
{
	/// <summary>
	/// Displays the entries of an LDAP directory as a hierarchy
	/// </summary>
	[ ToolboxBitmap(typeof(ADSITreeView))]
	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	public class ADSITreeView : ADSITreeViewX
    {
		private EventHandler EntrySelectedEvent;
        private string m_strPath = "";
        private bool m_bShowProperties = true;
        private bool m_bShowPath = true;
        private bool m_bShowClass = true;
		private string m_strSelectedText = "";
		private string m_strSelectedEntryName = "";
		private DirectoryEntry m_SelectedEntry = null;
		private DirectoryEntry m_RootEntry = null;
        
		/// <summary>
		/// Constructor - sets up defaults and help
		/// </summary>
        public ADSITreeView() : base()
        {

			// The license check comes before the pins are registered, so an unlicensed use fails
			// before any pins exist.
			CheckLicense();

            //Help
			m_strHelpUrl = @"Controls\ADSI\ADSI_Treeview_control.htm";
			this.AddPin("Path", PinType.String, PinGroup.None);
			this.AddPin("SelectedText", PinType.Output, PinGroup.Output);
			this.AddPin("SelectedEntryName", PinType.Output, PinGroup.Output);
			this.AddPin("SelectedEntry", PinType.Output, PinGroup.Output);

		}

		/// <summary>
		/// Add the DirectoryEntry to the Tree using current properties
		/// </summary>
		protected override void RunBlock()
		{
			m_status = "No Errors";
			try
			{
				FillTree(m_strPath, m_bShowProperties, m_bShowPath, m_bShowClass);
			}
			catch (Exception ex)
			{
				m_status = ex.Message;
				ReportError(ex);
			}
		}

		/// <summary>
		/// Path to Active Directory node
		/// </summary>
		[CategoryAttribute("Inputs"), DescriptionAttribute("Path to Active Directory node")]
		public string Path
        {
			get {return m_strPath;}
			set
			{	
                m_strPath = value;
				PropertySet("Path");
			}
		}

		/// <summary>
		/// If true, properties of all directory entries will be shown
		/// </summary>
		[DescriptionAttribute("If true, properties of all directory entries will be shown"), CategoryAttribute("Format")]
		public bool ShowProperties
		{
			get {return m_bShowProperties;}
			set {m_bShowProperties = value;}
		}

		/// <summary>
		/// If true, the path for each directory entry will be shown
		/// </summary>
		[CategoryAttribute("Format"), DescriptionAttribute("If true, the path for each directory entry will be shown")]
		public bool ShowPath
		{
			get {return m_bShowPath;}
			set {m_bShowPath = value;}
		}

		/// <summary>
		/// If true, the class for each directory entry will be shown
		/// </summary>
		[DescriptionAttribute("If true, the class for each directory entry will be shown"), CategoryAttribute("Format")]
		public bool ShowClass
		{
			get {return m_bShowClass;}
			set {m_bShowClass = value;}
		}

		/// <summary>
		/// Gets the current selection text in the tree
		/// </summary>
		[Browsable(false)]
		public string SelectedText
		{
			get {return m_strSelectedText;}
		}

		/// <summary>
		/// Gets the current selection name in the tree
		/// </summary>
		[Browsable(false)]
		public string SelectedEntryName
		{
			get {return m_strSelectedEntryName;}
		}

		/// <summary>
		/// Gets the current selection DirectoryEntry in the tree
		/// </summary>
		[Browsable(false)]
		public DirectoryEntry SelectedEntry
		{
			get {return m_SelectedEntry;}
		}

		/// <summary>
        /// Fills the treeview with the DirectoryEntry specified and makes a tree 
		/// </summary>
		private void FillTree(string path, bool showProperties, bool showPath, bool showClass)
		{
			Cursor.Current = Cursors.WaitCursor;
			
			// The tree is rebuilt from scratch on every run, and the whole subtree under Path is
			// read eagerly and recursively, so a large directory means a long wait under the wait
			// cursor.
			Nodes.Clear();

            m_RootEntry = new DirectoryEntry(path);
            if (m_RootEntry != null)
            {
				try //this may fail if the directory doesn't exist
				{
					// Reading Name forces the directory to bind; the constructor alone does not
					// report a bad path, so this is where a missing entry surfaces.
					string name = m_RootEntry.Name;
				}
				catch (Exception ex)
				{
					// The binding failure is rethrown as an argument error naming the Path input,
					// with the original exception kept as the inner exception. RunBlock turns it
					// into the status text.
					throw new ArgumentException("The Path, " + path + ", could not be found, please check to make sure it is correct.", "Path", ex);
				}
                // Only entry nodes carry a DirectoryEntry as NodeObject. Detail nodes created in
                // AddDetailNodes carry none, and GetParentEntry relies on that difference.
                ObjectNode rootNode = new ObjectNode(m_RootEntry.Name, 1, 1, m_RootEntry);
                Nodes.Add(rootNode);
				AddEntry(m_RootEntry, rootNode, showProperties, showPath, showClass);
			}


			Cursor.Current = Cursors.Default;
		}

		/// <summary>
        /// Adds a node to the Treeview
		/// </summary>
		private void AddEntry(DirectoryEntry entry, ObjectNode node, bool showProperties, bool showPath, bool showClass)
		{	
			if (node != null)
			{
				int childCount = 0;
				// Detail nodes are added before the children, so path, class and properties appear
				// above the child entries under each node.
				AddDetailNodes(node, entry, showProperties, showPath, showClass);
                foreach (DirectoryEntry child in entry.Children)
                {
                    ObjectNode childNode = new ObjectNode(child.Name, child);
                    node.Nodes.Add(childNode);
                    AddEntry(child, childNode, showProperties, showPath, showClass);
					childCount++;
                }
                // Image 1 marks entries that have children and image 0 marks leaves; the expand
                // and collapse handlers later switch the image between 2 and 1.
                if (childCount > 0)
                {
                    node.ImageIndex = 1;
                    node.SelectedImageIndex = 1;
                }
                else
                    node.ImageIndex = 0;
            }



		}

		/// <summary>
		/// Adds the details of the DirectoryEntry to the node
		/// </summary>
		private void AddDetailNodes(ObjectNode node, DirectoryEntry entry, bool showProperties, bool showPath, bool showClass)
		{
			if (showPath)
			{
                node.Nodes.Add(new ObjectNode("Path: " + entry.Path));
			}
			if (showClass)
			{
				node.Nodes.Add(new ObjectNode("Class: "	+ entry.SchemaClassName));
			}
			if (showProperties)
			{
				ObjectNode allNode = new ObjectNode("Properties", 1, 1);
				node.Nodes.Add(allNode);
				foreach (string propKey in entry.Properties.PropertyNames)
				{
					// A property with exactly one value is shown inline as "name: value". Any
					// other count, including zero, gets a branch with one child node per value.
					if (entry.Properties[propKey].Count == 1)
					{
						string val = propKey + ": " + entry.Properties[propKey][0].ToString();
						ObjectNode keyNode = new ObjectNode(val);
						allNode.Nodes.Add(keyNode);
					}
					else
					{
						ObjectNode keyNode = new ObjectNode(propKey, 1, 1);
						allNode.Nodes.Add(keyNode);
						for (int i=0; i<entry.Properties[propKey].Count; i++)
						{
							string val = entry.Properties[propKey][i].ToString();
							ObjectNode propertyNode = new ObjectNode(val);
							keyNode.Nodes.Add(propertyNode);
						}
					}
				}
			}
		}

		/// <summary>
		/// Gets a DirectoryEntry from a node and recursively through its parents
		/// </summary>
		/// <param name="node"></param>
		/// <returns></returns>
		private DirectoryEntry GetParentEntry(ObjectNode node)
		{
			// Walks up the tree until a node carrying a DirectoryEntry is found, so selecting a
			// path, class or property line reports its owning entry. Returns null if none is found
			// or any step throws, for example at the top, where Parent is null.
			DirectoryEntry de = null;
			try
			{
				object nodeval = node.NodeObject;
				if (nodeval is DirectoryEntry)
				{
					de = (DirectoryEntry)nodeval;
				}
				else
				{
					de = GetParentEntry((ObjectNode)node.Parent);
				}
			}
			catch (Exception){}
			return de;
		}

		/// <summary>
		/// Overrides the event and sets node images
		/// </summary>
		protected override void OnBeforeCollapse(TreeViewCancelEventArgs e)
		{
			base.OnBeforeCollapse (e);
			e.Node.ImageIndex = 1;
			e.Node.SelectedImageIndex = 1;
		}

		/// <summary>
		/// Overrides the event and sets node images
		/// </summary>
		protected override void OnBeforeExpand(TreeViewCancelEventArgs e)
		{
			base.OnBeforeExpand (e);
			e.Node.ImageIndex = 2;
			e.Node.SelectedImageIndex = 2;
		}

		/// <summary>
		/// Gets the DirectoryEntry from the tree when it is selected
		/// </summary>
		/// <param name="e"></param>
		protected override void OnAfterSelect(TreeViewEventArgs e)
		{
			base.OnAfterSelect (e);
			m_strSelectedText = e.Node.Text;
			// For a detail node, SelectedEntry is the entry that owns that line, while
			// SelectedText is the text of the detail line itself.
			m_SelectedEntry = GetParentEntry((ObjectNode)e.Node);
			try
			{
				// When no entry was found, the exception is swallowed and the previous
				// SelectedEntryName is kept, which can leave it out of step with SelectedEntry.
				m_strSelectedEntryName = m_SelectedEntry.Name;
			}
			catch(Exception) {}
  		    // The event is raised on every selection, whether or not an entry was found.
  		    RaiseEvent(EntrySelectedEvent, RunStyle.Always);
		}
		
		/// <summary>
		/// Fired when a node is selected
		/// </summary>
		public event EventHandler EntrySelected
		{
			add {EntrySelectedEvent = (EventHandler) Delegate.Combine(EntrySelectedEvent, value);}
			remove {EntrySelectedEvent = (EventHandler) Delegate.Remove(EntrySelectedEvent, value);}
		}
	}
}
