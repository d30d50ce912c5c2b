using System;
using System.Collections;
using System.ComponentModel;
using System.DirectoryServices;
using System.Drawing;
using System.Windows.Forms;
using TalroRix;

namespace TalroRix.ADSI
{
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
}
