using System;
using System.ComponentModel;
using System.DirectoryServices;
using System.Drawing;
using TalroRix;

namespace TalroRix.ADSI
{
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
				// "new", index becomes 4, end becomes 7 and the result is "(cn=new)".
				int index = newString.IndexOf("(" + field + "=");
				if (index != -1)
				{
					// Skips the "(", the field name and the "=" that follows it.
					index = index + field.Length + 2;
					int end = newString.IndexOf(")", index);
					if (end != -1)
					{
						newString = newString.Remove(index, end - index);
						newString = newString.Insert(index, val);
					}
					else
					{
						// No closing parenthesis follows the field, so the value is inserted and a
						// ")" is appended to close the filter.
						newString = newString.Insert(index, val) + ")";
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
}
