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
					ArgumentException agex = new ArgumentException("The Path, " + path + ", could not be found, please check to make sure it is correct.", "Path", ex);
					throw agex;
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
					nodeval = GetParentEntry((ObjectNode)node.Parent);
					if (nodeval is DirectoryEntry)
					{
						de = (DirectoryEntry)nodeval;
					}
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

	/// <summary>
	/// Derived from TreeNode to save the DirectoryEntry
	/// </summary>
	public class ObjectNode : TreeNode
	{
		private object m_NodeObject = null;

		/// <summary>
		/// Default
		/// </summary>
		public ObjectNode(): base() {}

		/// <summary>
		/// Creates a node with specified NodeObject
		/// </summary>
		public ObjectNode(object nodeObject): base()
		{
			m_NodeObject = nodeObject;
		}

		/// <summary>
		/// Creates a node with specified Text
		/// </summary>
		public ObjectNode(string text): base()
		{
			Text = text;
		}

		/// <summary>
		/// Creates a node with specified Text and NodeObject
		/// </summary>
		public ObjectNode(string text, object nodeObject): base()
		{
			Text = text;
			m_NodeObject = nodeObject;
		}

		/// <summary>
		/// Creates a node with a specified Text, ImageIndex, and SelectedImageIndex
		/// </summary>
		public ObjectNode(string text, int imageIndex, int selectedImageIndex): base()
		{
			Text = text;
			ImageIndex = imageIndex;
			SelectedImageIndex = selectedImageIndex;
		}
		/// <summary>
		/// Creates a node with a specified Text, ImageIndex, SelectedImageIndex, and NodeObject
		/// </summary>
		public ObjectNode(string text, int imageIndex, int selectedImageIndex, object nodeObject): base()
		{
			Text = text;
			ImageIndex = imageIndex;
			SelectedImageIndex = selectedImageIndex;
			m_NodeObject = nodeObject;
		}

		/// <summary>
		/// Property to get or set the NodeObject for this node
		/// </summary>
		public object NodeObject
		{
			get {return m_NodeObject;}
			set {m_NodeObject = value;}
		}
	}

	/// <summary>
	/// A TalroRix component that copies a DirectoryEntry to a parent DirectoryEntry
	/// </summary>
	[LicenseProvider(typeof(TalroRixLicenseProvider)), ToolboxBitmap(typeof(CopyEntry))]
	public class CopyEntry : Component
	{
		private EventHandler DataReadyEvent;
		private string m_strPath = "";

		//search criteria for entry
		private string m_strSearchString = "";
		private string m_strSearchField = "";
		private string m_strSearchValue = "";

		//search criteria for parent
		private string m_strParentPath = "";
		private string m_strParentSearchString = "";
		private string m_strParentSearchField = "";
		private string m_strParentSearchValue = "";

		private DirectoryEntry m_Entry = null;
		private DirectoryEntry m_ParentEntry = null;

		private bool m_bUseEntry = false;
		private bool m_bUseParentEntry = false;

		/// <summary>
		/// Constructor - sets up defaults and help
		/// </summary>
		public CopyEntry():base()
		{
			CheckLicense();
			//Help
			m_strHelpUrl = @"Controls\ADSI\Copy_Entry_component.htm";

			this.AddPin("ParentEntry", PinType.String, PinGroup.None);
			this.AddPin("Entry", PinType.String, PinGroup.None);
			this.AddPin("ParentSearchValue", PinType.String, PinGroup.None);
			this.AddPin("ParentSearchField", PinType.String, PinGroup.None);
			this.AddPin("ParentSearchString", PinType.String, PinGroup.None);
			this.AddPin("SearchValue", PinType.String, PinGroup.None);
			this.AddPin("SearchField", PinType.String, PinGroup.None);
			this.AddPin("SearchString", PinType.String, PinGroup.None);

		}

		/// <summary>
		/// Gets or sets the DirectoryEntry to be copied
		/// </summary>
		[Browsable(false)]
		public DirectoryEntry Entry
		{
			get {return m_Entry;}
			set 
			{
				m_Entry = value;
				// A directly assigned entry takes precedence until one of the search inputs is set
				// again.
				m_bUseEntry = true;
				PropertySet("Entry");
			}
		}

		/// <summary>
		/// Gets or sets the parent DirectoryEntry to be copied to
		/// </summary>
		[Browsable(false)]
		public DirectoryEntry ParentEntry
		{
			get {return m_ParentEntry;}
			set 
			{
				m_ParentEntry = value;
				// Same rule as Entry: a directly assigned parent wins until a parent search input
				// is changed.
				m_bUseParentEntry = true;
				PropertySet("ParentEntry");
			}
		}



					  [DescriptionAttribute("Path to Active Directory to be copied"), CategoryAttribute("Inputs")]
					  public string Path
					  {
						 get {return m_strPath;}
						 set {m_strPath = value;}
					  }

					  [DescriptionAttribute("String to be used for search for the DirectoryEntry to be copied"), CategoryAttribute("Inputs")]
					  public string SearchString
					  {
						  get {return m_strSearchString;}
						  set 
						  {
							  // A new search string discards the field/value pair so that a later
							  // SearchField or SearchValue change merges into this string rather
							  // than into stale criteria.
							  if (value != m_strSearchString)
							  {
								  m_strSearchField = "";
								  m_strSearchValue = "";
							  }
							  m_strSearchString = value;
							  // Setting any search criterion switches the copy source from the
							  // directly assigned Entry back to a search. Assigning Entry sets
							  // this flag to true again.
							  m_bUseEntry = false;
							  PropertySet("SearchString");
						  }
					  }

					  [DescriptionAttribute("Field to be searched for SearchValue"), CategoryAttribute("Inputs")]
					  public string SearchField
					  {
						  get {return m_strSearchField;}
						  set 
						  {
							  if (value != m_strSearchField)
							  {
								  m_strSearchField = value;
								  m_bUseEntry = false;
								  m_strSearchString = BuildSearchString(m_strSearchString, m_strSearchField, m_strSearchValue);
							  }
							  PropertySet("SearchField");
						  }
					  }

					  [DescriptionAttribute("Value to be searched for in SearchField"), CategoryAttribute("Inputs")]
					  public string SearchValue
					  {
						  get {return m_strSearchValue;}
						  set 
						  {
							  if (value != m_strSearchValue)
							  {
								  m_strSearchValue = value;
								  m_bUseEntry = false;
								  m_strSearchString = BuildSearchString(m_strSearchString, m_strSearchField, m_strSearchValue);
							  }
							  PropertySet("SearchValue");
						  }
					  }

					  [DescriptionAttribute("The path to parent DirectoryEntry to be copied to"), CategoryAttribute("Inputs")]
					  public string ParentPath
					  {
						 get {return m_strParentPath;}
						 set {m_strParentPath = value;}
					  }

					  [DescriptionAttribute("String to be used for search for the parent DirectoryEntry to be copied to"), CategoryAttribute("Inputs")]
					  public string ParentSearchString
					  {
						  get {return m_strParentSearchString;}
						  set 
						  {
							  // Unlike SearchString, this setter leaves the parent field/value
							  // pair in place, so a later field or value change is merged into the
							  // new string.
							  m_strParentSearchString = value;
							  m_bUseParentEntry = false;
							  PropertySet("ParentSearchString");
						  }
					  }

					  [DescriptionAttribute("Field to be searched for SearchValue"), CategoryAttribute("Inputs")]
					  public string ParentSearchField
					  {
						  get {return m_strParentSearchField;}
						  set 
						  {
							  if (value != m_strParentSearchField)
							  {
								  m_strParentSearchField = value;
								  m_bUseParentEntry = false;
								  m_strParentSearchString = BuildSearchString(m_strParentSearchString, m_strParentSearchField, m_strParentSearchValue);
							  }
							  PropertySet("ParentSearchField");
						  }
					  }

					  [DescriptionAttribute("Value to be searched for in SearchField"), CategoryAttribute("Inputs")]
					  public string ParentSearchValue
					  {
						  get {return m_strParentSearchValue;}
						  set 
						  {
							  if (value != m_strParentSearchValue)
							  {
								  m_strParentSearchValue = value;
								  m_bUseParentEntry = false;
								  m_strParentSearchString = BuildSearchString(m_strParentSearchString, m_strParentSearchField, m_strParentSearchValue);
							  }
							  PropertySet("ParentSearchValue");
						  }
					  }


		/// <summary>
		/// Builds an LDAP style query for adsi searches
		/// </summary>
		/// <returns>a string the represents the combined search criteria</returns>
		private string BuildSearchString(string search, string field, string val)
		{
			string newString = search;
			// An empty field or value leaves the filter unchanged, so a half-filled field/value
			// pair has no effect on the search.
			if (field == "" || val == "")
				return newString;

			if (newString == "")
			{
				// An empty filter becomes a single equality term, for example "(cn=a)".
				newString = "(" + field + "=" + val + ")";
			}
			else
			{
				// Only the first term "(field=" is located, and the old value is assumed to run
				// from just past the "=" up to the next ")". With "(cn=old)", field "cn" and val
				// "new", n becomes 4, x becomes 7 and the result is "(cn=new)".
				int n = newString.IndexOf("(" + field + "=");
				if (n != -1)
				{
					// Skips the "(", the field name and the "=" that follows it.
					n = n + field.Length + 2;
					int x = newString.IndexOf(")", n);
					if (x != -1)
					{
						newString = newString.Remove(n, x - n);
						newString = newString.Insert(n, val);
					}
					else
					{
						// No closing parenthesis follows the field, so the value is inserted and a
						// ")" is appended to close the filter.
						newString = newString.Insert(n, val) + ")";
					}
				}
				else
				{
					// A field not yet in the filter is ANDed with the existing filter. With
					// "(cn=a)", field "sn" and val "b", this gives "(&(sn=b)(cn=a))".
					newString = "(&(" + field + "=" + val + ")" + newString + ")";
				}				
			}
			return newString;
		}
		/// <summary>
		/// Fired when the DirectoryEntry is ready
		/// </summary>
		public event EventHandler DataReady
		{
			add {DataReadyEvent =(EventHandler) Delegate.Combine(DataReadyEvent, value);}
			remove {DataReadyEvent =(EventHandler) Delegate.Remove(DataReadyEvent, value);}
		}

		/// <summary>
		/// Called when outputs are ready
		/// </summary>
		protected override void GenerateDataEvents()
		{
			// DataReady is raised only when the status string equals this exact text, so any other
			// status text suppresses the event.
			if (m_status == "No Errors")
			{
				RaiseEvent(DataReadyEvent, RunStyle.Normal);
			}
		}

		/// <summary>
		/// Copies the entry, with all its values, under the parent entry
		/// </summary>
		protected override void RunBlock()
		{
			m_status = "No Errors";
			try
			{
				DirectoryEntry entry = m_bUseEntry ? m_Entry : FindEntry(m_strPath, m_strSearchString);
				DirectoryEntry parent = m_bUseParentEntry ? m_ParentEntry : FindEntry(m_strParentPath, m_strParentSearchString);
				// Mono's DirectoryEntry.CopyTo is not implemented, so the copy is made by hand.
				DirectoryEntry copy = parent.Children.Add(entry.Name, entry.SchemaClassName);
				foreach (string name in entry.Properties.PropertyNames)
					foreach (object val in entry.Properties[name])
						copy.Properties[name].Add(val);
				copy.CommitChanges();
			}
			catch (Exception ex)
			{
				m_status = ex.Message;
				ReportError(ex);
			}
		}

		/// <summary>
		/// The entry at path, or with a search string the first entry under path that matches it
		/// </summary>
		private DirectoryEntry FindEntry(string path, string search)
		{
			DirectoryEntry entry = new DirectoryEntry(path);
			if (search == "")
				return entry;
			SearchResult result = new DirectorySearcher(entry, search).FindOne();
			if (result == null)
				throw new ArgumentException("No entry under " + path + " matches " + search + ".");
			return result.GetDirectoryEntry();
		}
	}

	/// <summary>
	/// TalroRix control that allows the creation of Active Directory objects
	/// </summary>
    [ToolboxBitmap(typeof(CreateEntry)), 
    LicenseProvider(typeof(TalroRixLicenseProvider)),
    Editor(typeof(ADSIEditor), typeof(System.ComponentModel.ComponentEditor))]
    public class CreateEntry : UserControl
	{
		private EventHandler DataReadyEvent;
		private System.Windows.Forms.Button btnShowParameterPage;
		private System.ComponentModel.Container components = null;

		private string m_strPath = "";
		private string m_strEntryName = "";
		private string m_strClassName = "";
		private string m_strPropertyName = "";
		private object m_PropertyValue = null;
		private string m_strButtonText = "";
		private ArrayList m_PropertyArray = null;
		private int m_nPropertyIndex = 0;
		private DirectoryEntry m_Entry = null;

		#region Windows Form Designer Code
		private void InitializeComponent()
		{
			this.btnShowParameterPage = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// btnShowParameterPage
			// 
			this.btnShowParameterPage.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.btnShowParameterPage.Location = new System.Drawing.Point(0, 0);
			this.btnShowParameterPage.Name = "btnShowParameterPage";
			this.btnShowParameterPage.Size = new System.Drawing.Size(256, 26);
			this.btnShowParameterPage.TabIndex = 0;
			this.btnShowParameterPage.Text = "Show Parameter Page";
			this.btnShowParameterPage.Visible = false;
			this.btnShowParameterPage.Click += new EventHandler(this.btnShowParameterPage_Click);
			// 
			// CreateEntry
			// 
			this.Controls.Add(this.btnShowParameterPage);
			this.Name = "CreateEntry";
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// Sets up defaults and help
		/// </summary>
		public CreateEntry() : base()
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();
			CheckLicense();
			this.AddPin("EntryName", PinType.String, PinGroup.None);
			this.AddPin("PropertyName", PinType.Input, PinGroup.None);
			this.AddPin("PropertyValue", PinType.Input, PinGroup.None);
			this.AddPin("AddProperty", PinType.Action, PinGroup.None);
			this.AddPin("ClearProperties", PinType.Action, PinGroup.None);
			this.AddPin("ShowPropertyPage", PinType.Action, PinGroup.None);
			this.AddPin("Entry", PinType.Output, PinGroup.Input);
			this.AddPin("Status", PinType.Output, PinGroup.Status);

			m_PropertyArray = new System.Collections.ArrayList();
			m_strHelpUrl = @"Controls\ADSI\Create_Entry_component.htm";
		}

		/// <summary>
		/// Disposes the control
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		/// <summary>
		/// Fires when the DirectoryEntry is created
		/// </summary>
		public event EventHandler DataReady
		{
			add {DataReadyEvent = (EventHandler) Delegate.Combine(DataReadyEvent, value);}
			remove {DataReadyEvent = (EventHandler) Delegate.Remove(DataReadyEvent, value);}
		}

		#region Private Events

		/// <summary>
		/// Creates and shows the Edit ArrayList dialog box
		/// </summary>
		private void btnShowParameterPage_Click(object sender, EventArgs e)
		{
			InternalShowPropertyPage();
			OnClick(e);
		}

		/// <summary>
		/// Fires the DirectoryEntry creation event
		/// </summary>
		protected override void GenerateDataEvents()
		{
			if (m_status == "No Errors")
			{
				RaiseEvent(DataReadyEvent, RunStyle.Normal);
			}
		}
		#endregion

		/// <summary>
		/// The Path to the parent DirectoryEntry for this new DirectoryEntry
		/// </summary>
		public string Path
		{
			set {m_strPath = value;}
			get {return m_strPath;}
		}

		/// <summary>
		/// The name of the new DirectoryEntry
		/// </summary>
		public string EntryName
		{
			set 
			{	
				m_strEntryName = value;		
				PropertySet("EntryName");
			}
			get {return m_strEntryName;}
		}

		/// <summary>
		/// The class name for the new DirecteryEntry - must be a valid class
		/// </summary>
		public string ClassName
		{
			set {m_strClassName = value;}
			get {return m_strClassName;}
		}

		/// <summary>
		/// Not used in designer - for internal use only
		/// </summary>
		[Browsable(false)]
		public string PropertyName
		{
			set
			{
				m_strPropertyName = value;		
				PropertySet("PropertyName");
			}
			get {return m_strPropertyName;}
		}

		/// <summary>
		/// Not use in designer - for internal use only
		/// </summary>
		[Browsable(false)]
		public object PropertyValue
		{
			set
			{
				m_PropertyValue = value;		
				PropertySet("PropertyValue");
			}
			get {return m_PropertyValue;}
		}

		/// <summary>
		/// Not used in designer - for internal use only
		/// </summary>
		public string ButtonText
		{
			get {return m_strButtonText;}
			set {m_strButtonText = value;}
		}

		/// <summary>
		/// Not used in the designer - used internally to pass strings when invoked
		/// </summary>
		[Browsable(false)]
		public object AddProperty
		{
			set {PropertySet("AddProperty");}
		}

		/// <summary>
		/// ArrayList for the properties for the DirectoryEntry - provided specifically for PropertyEditors to serialize
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]		
		public ArrayList PropertyArray
		{			
			get {return m_PropertyArray;}			
			set {m_PropertyArray = value;}		
		}

		/// <summary>
		/// Not used in the designer - used internally to pass strings when invoked
		/// </summary>
		[Browsable(false)]
		public object ClearProperties
		{
			set {PropertySet("ClearProperties");}
		}

		/// <summary>
		/// Not used in the designer -used internally to pass strings when invoked
		/// </summary>
		[Browsable(false)]
		public object ShowPropertyPage
		{
			set {PropertySet("ShowPropertyPage");}
		}

		/// <summary>
		/// Invokes pending actions when all inputs are ready - Called automatically by the base class
		/// </summary>
		protected override void InvokePendingActions()
		{
			// Pending actions run in a fixed order: add, then clear, then show. When add and clear
			// are pending together, the value just added is cleared right away.
			if (ActionPending("AddProperty"))
				InternalAddProperty();

			if (ActionPending("ClearProperties"))
				InternalClearProperties();

			if (ActionPending("ShowPropertyPage"))
				InternalShowPropertyPage();
		}
                                          
		/// <summary>
		/// Gets the DirectoryEntry created - for internal use only
		/// </summary>
		[Browsable(false)]
		public DirectoryEntry Entry
		{
			get {return m_Entry;}
		}

		/// <summary>
		/// Creates the entry EntryName of class ClassName under Path, with the properties that
		/// hold a value
		/// </summary>
		protected override void RunBlock()
		{
			m_status = "No Errors";
			try
			{
				DirectoryEntry entry = new DirectoryEntry(m_strPath).Children.Add(m_strEntryName, m_strClassName);
				// Mono's Children.Add does not send the class, so it is added when missing.
				if (!entry.Properties["objectClass"].Contains(m_strClassName))
					entry.Properties["objectClass"].Add(m_strClassName);
				// Mono's DirectoryServices sends only strings and bytes, so a number goes as its text.
				foreach (PropertyStruct property in m_PropertyArray)
					if (property.Value != null && property.Value.ToString() != "")
						entry.Properties[property.Name].Add(property.Value is string || property.Value is byte[]
							? property.Value : System.Convert.ToString(property.Value, System.Globalization.CultureInfo.InvariantCulture));
				entry.CommitChanges();
				m_Entry = entry;
			}
			catch (Exception ex)
			{
				m_status = ex.Message;
				ReportError(ex);
			}
		}
                                          

		/// <summary>
		///  Sets the property pages
		/// </summary>
		protected override bool ShowPropertyPages()
		{
			try
			{
				ADSIEditor ed = new ADSIEditor();
				ed.EditComponent(null, this);

			}
			catch (Exception)
			{
				return false;
			}
			return true;
		}

		#region Property Methods

		private void InternalAddProperty()
		{
			if (m_strPropertyName == "")
				return;

			bool found = false;
			int index = 0;
			foreach(PropertyStruct property in m_PropertyArray)
			{
				// Names are matched without regard to case. Every match gets the new value, and a
				// new item is appended only when nothing matched.
				if (m_strPropertyName.ToLower() == property.Name.ToLower())
				{
					property.Value = m_PropertyValue;
					found = true;
					index++;
				}
			}

			if (!found)
			{
				PropertyStruct property = new PropertyStruct(m_strPropertyName, m_PropertyValue);
				m_PropertyArray.Add(property);
				m_nPropertyIndex ++;
			}
			else
			{
				// On an update this holds the number of matches rather than the position of the
				// matching item.
				m_nPropertyIndex = index;
			}
		
			// The name is reset after each add, so another AddProperty action without a new
			// PropertyName returns early.
			m_strPropertyName = "";
		}

		/// <summary>
		/// Clears the property page and the DirectoryEntry object
		/// </summary>
		private void InternalClearProperties()
		{
			foreach(PropertyStruct property in m_PropertyArray)
			{
				// Clearing keeps the names and only nulls the values, so the list length never
				// shrinks here.
				property.Value = null;
			}
			m_nPropertyIndex = 0;
		}

		/// <summary>
		/// Displays the property page
		/// </summary>
		private void InternalShowPropertyPage()
		{
			PropertyPage page = new PropertyPage();
			page.PropertyArray = m_PropertyArray;
			page.ShowDialog();
			// The list is replaced only when the dialog is confirmed; any other result keeps the
			// current list.
			if (page.DialogResult == DialogResult.OK)
			{
				m_PropertyArray = page.PropertyArray;
			}
			page.Dispose();
		}

		#endregion

	}


	/// <summary>
	/// Declares a collection of PropertyStructs
	/// </summary>
	[TypeConverter(typeof(CollectionConverter))]
	public class PropertyList : System.Collections.CollectionBase
	{
		/// <summary>
		/// Adds a PropertyStruct to the List
		/// </summary>
		public void Add(PropertyStruct Property)
		{
			List.Add(Property);
		}

		/// <summary>
		/// Removes the property at index
		/// </summary>
		public void Remove(int index)
		{
			// Indexes outside 0 to Count-1 are ignored instead of throwing.
			if (index < Count &&index >= 0)
				List.RemoveAt(index);
		}

		/// <summary>
		/// Gets the property as index
		/// </summary>
		public PropertyStruct Item(int Index)
		{
			return (PropertyStruct) List[Index];
		}
	}
	/// <summary>
	/// Declares a PropertyStruct
	/// </summary>
	[TypeConverter(typeof(PropertyStructTypeConverter))]
	public class PropertyStruct
	{
		/// <summary>
		/// The name of the property
		/// </summary>
		private string m_strName;

		/// <summary>
		/// The value of the property
		/// </summary>
		private object m_Value;
		
		/// <summary>
		/// If true, the property will be shown in the property pages
		/// </summary>
		private bool m_ShowInPropertyPage = false;

		/// <summary>
		/// Constructs a PropertyStruct with name and value.
		/// </summary>
		public PropertyStruct(string Name, object Value)
		{
			m_strName = Name;
			m_Value = Value;
		}

		/// <summary>
		/// Constructs a PropertyStruct with name and value.
		/// </summary>
		public PropertyStruct(string Name, object Value, bool ShowInPropertyPage)
		{
			m_strName = Name;
			m_Value = Value;
			m_ShowInPropertyPage = ShowInPropertyPage;
		}

		/// <summary>
		/// Gets/Sets the property name.
		/// </summary>
		public string Name
		{
			get {return m_strName;}
			set {m_strName = value;}
		}

		/// <summary>
		/// Gets/Sets the property value.
		/// </summary>
		[TypeConverter(typeof(SimpleObjectConverter))]
		public object Value
		{
			get {return m_Value;}
			set {m_Value = value;}
		}

		/// <summary>
		/// Gets/Sets whether to show this property in the property page.
		/// </summary>
		public bool ShowInPropertyPage
		{
			get {return m_ShowInPropertyPage;}
			set {m_ShowInPropertyPage = value;}
		}
	}

	/// <summary>
	/// Type converter class for PropertyStruct
	/// </summary>
	public class PropertyStructTypeConverter : TypeConverter
	{
		/// <summary>
		/// Returns whether getting the properties is supported.
		/// </summary>
		public override bool GetPropertiesSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		/// <summary>
		/// Gets the collection of properties for the PropertyStruct static type.
		/// </summary>
		public override PropertyDescriptorCollection GetProperties(ITypeDescriptorContext context, object value, Attribute[] attributes)
		{
			PropertyDescriptorCollection col = TypeDescriptor.GetProperties(value, attributes);
			return col;
		}

		/// <summary>
		/// Overridden. Returns whether the converter can convert the PropertyStruct class
		/// to the given destination type, in this case InstanceDescriptor.
		/// </summary>
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			if 	(destinationType == typeof(InstanceDescriptor))
			{
				return true;
			}
			return base.CanConvertTo(context, destinationType);
		}

		/// <summary>
		/// Converts the given PropertyStruct class instance to an InstanceDescriptor.
		/// </summary>
		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo cInfo, object value, Type destinationType)
		{
			if 	(destinationType == typeof(InstanceDescriptor))
			{
				// Designer serialization always emits the three-argument constructor, so
				// ShowInPropertyPage survives the round trip.
				Type[] constructor1Types = new Type[] {typeof(string), typeof(object), typeof(bool)};
				ConstructorInfo ci = typeof(PropertyStruct).GetConstructor(constructor1Types);
				PropertyStruct prop = value as PropertyStruct;

				object[] atts = null;

				// A value that is not a PropertyStruct is read through reflection. It must expose
				// Name, Value and a bool ShowInPropertyPage; otherwise a property lookup returns
				// null and the call throws.
				if (prop == null)
				{
					Type type = value.GetType();
					string name = type.GetProperty("Name").GetValue(value, null).ToString();
					object m_value = type.GetProperty("Value").GetValue(value, null);
					bool show = (bool)type.GetProperty("ShowInPropertyPage").GetValue(value, null);
					atts = new object[] {name, m_value, show};				
				}
				else
				{
					atts = new object[] {prop.Name, prop.Value, prop.ShowInPropertyPage};
				}
				return new InstanceDescriptor(ci, atts);
			}
			return base.ConvertTo(context, cInfo, value, destinationType);
		}
	}

	/// <summary>
	/// Collection editor class for PropertyStruct
	/// </summary>
	public class PropertyArrayEditor : System.ComponentModel.Design.CollectionEditor
	{
		public PropertyArrayEditor(Type type) : base(type) {}

		protected override Type CreateCollectionItemType()
		{
			return typeof(PropertyStruct);
		}

		protected override object CreateInstance(Type itemType)
		{
			object obj = null;			
			if(itemType.Equals(typeof(PropertyStruct)))
			{
				// New items in the collection editor start with an empty name and an empty string
				// value rather than null.
				PropertyStruct p = new PropertyStruct("", "");			
				obj = p;			
			}		
			else		
			{			
				obj = base.CreateInstance(itemType);		
			}
			return obj;
		}

	}
}
