namespace TalroRix.ADSI
{
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Windows.Forms;
    using System.DirectoryServices;
    using TalroRix;

    /// <summary>
    /// The ADSISearch Control performs a search of the Active Directory database.  The search can be set up
    /// using the <see cref="SearchString"/> property or a combination of <see cref="SearchField"/> and
    /// <see cref="SearchValue"/> properties.
    /// </summary>
    [LicenseProviderAttribute(typeof(TalroRixLicenseProvider))]
    [ToolboxBitmap(typeof(ADSISearch))]
    public class ADSISearch : TalroRix.Component
    {
        /// <summary>
        /// Occurs when data read from the Active Directory is available.  The results of the search are passed 
        /// through the read-only <see cref="Entries"/> property.  The total number of search results is indicated by the 
        /// read-only <see cref="Count"/> property.
        /// </summary>
        public event System.EventHandler DataReady = null;
        private string m_strPath = ""; //Full path to the AD
        private string m_strSearchString = ""; //the search string
        private string m_strSearchField = ""; //the field to search for SearchValue
        private string m_strSearchValue = ""; //the value to search for in SearchField
        // out
        private int m_nCount = 0; //Count of the entries found
        private object m_Entries = null; //Array


        /// <summary>
        /// The constructor sets up the available pins and gets a license for the component.
        /// </summary>
        public ADSISearch() : base()
        {
            // The license check runs before the pins are built, so a failing check stops
            // construction before any pin exists.
            CheckLicense();
            m_strHelpUrl = @"Controls\ADSI\ADSI_Search_component.htm";

            // Input pins are keyed by property name, so PropertySet with that same name finds each
            // pin and starts the run logic.
            AddPin("SearchValue", PinType.DataIn, PinGroup.None);
            AddPin("SearchField", PinType.DataIn, PinGroup.None);
            AddPin("SearchString", PinType.DataIn, PinGroup.None);
            // Entries and Count share group 1, which DataReady's RaiseEvent marks valid together.
            AddPin("Entries", PinType.DataOut, PinGroup.Output);
            AddPin("Count", PinType.DataOut, PinGroup.Output);
        }

        /// <summary>
        /// Raises the DataReady event
        /// </summary>
        protected override void GenerateDataEvents()
        {
            // The compared text must match m_status exactly, without its trailing period; the base
            // constructor sets "No Errors." with a period, so that value does not match here.
            if (m_status == "No Errors")
                RaiseEvent(DataReady, RunStyle.Normal);
        }

        /// <summary>
        /// Searches the subtree under Path with the search string and gives the entries found.
        /// </summary>
        protected override void RunBlock()
        {
            m_status = "No Errors";
            try
            {
                SearchResultCollection results = new DirectorySearcher(new DirectoryEntry(m_strPath), m_strSearchString).FindAll();
                DirectoryEntry[] entries = new DirectoryEntry[results.Count];
                for (int i = 0; i < entries.Length; i++)
                    entries[i] = results[i].GetDirectoryEntry();
                m_Entries = entries;
                m_nCount = entries.Length;
            }
            catch (Exception e)
            {
                m_status = e.Message;
                ReportError(e);
            }
        }

        /// <summary>
        /// Provides a string containing the path to an Active Directory domain or OU.
        /// </summary>
        [Category("Inputs")]
        [DescriptionAttribute("Path to Active Directory to be searched")]
        public string Path
        {
            get { return m_strPath; }
            set { m_strPath = value; }
        }

        /// <summary>
        /// Specifies the ADSI search string.  The search string may be built by setting the 
        /// <see cref="SearchValue"/> and <see cref="SearchField"/> properties rather than setting this property.  
        /// The search string definition follows LDAP guidelines.
        /// </summary>
        [Category("Inputs")]
        [DescriptionAttribute("String to be used for search")]
        public string SearchString
        {
            get
            {
                return m_strSearchString;
            }
            set
            {
                // A different search string discards the field/value pair so a later field or
                // value edit does not merge into a filter it did not build.
                if (value != m_strSearchString)
                {
                    m_strSearchField = "";
                    m_strSearchValue = "";
                }

                // The string is stored and PropertySet is called even when the value is unchanged,
                // so writing the same text again still marks the pin as received.
                m_strSearchString = value;
                PropertySet("SearchString");
            }
        }

        /// <summary>
        /// Allows the search string to be built using the field and value properties.  These two properties
        /// have connections on the diagram pane in order to allow the user to programmatically set the values.
        /// This allows the user to build a typical field/value pair together to make the <see cref="SearchString"/> 
        /// property.  If there already is a search string built into the <see cref="SearchString"/> property,
        /// this input will replace the field value that was there before, or will add to the existing search string.
        /// </summary>
        [CategoryAttribute("Inputs")]
        [DescriptionAttribute("Field to be searched for SearchValue")]
        public string SearchField
        {
            get
            {
                return m_strSearchField;
            }
            set
            {
                // The filter is rebuilt only on a real change, but PropertySet still runs below so
                // the pin is marked as received.
                if (value != m_strSearchField)
                {
                    m_strSearchField = value;
                    // Nothing is added until both field and value are non-empty; with one of them
                    // empty the current string is returned unchanged.
                    m_strSearchString = BuildSearchString(m_strSearchString, 
                        m_strSearchField, m_strSearchValue);
                }
                PropertySet("SearchField");
            }
        }

        /// <summary>
        /// Provides a complimentary ("field=value") input to the <see cref="SearchField"/> property.
        /// </summary>
        [CategoryAttribute("Inputs")]
        [DescriptionAttribute("Value to be searched for in SearchField")]
        public string SearchValue
        {
            get { return m_strSearchValue; }
            set
            {
                if (value != m_strSearchValue)
                {
                    // Same as SearchField: the stored value is kept even when the rebuild makes no
                    // change.
                    m_strSearchValue = value;
                    m_strSearchString = BuildSearchString(m_strSearchString, 
                        m_strSearchField, m_strSearchValue);
                }
                PropertySet("SearchValue");
            }
        }   

        /// <summary>
        /// Provides a count of the number of results.  This value is valid if no warnings occurred.
        /// </summary>
        [Browsable(false)]
        public int Count
        {
            get { return m_nCount; }
        }

        /// <summary>
        /// Provides an array of DirectoryEntry objects found with the search.  This value is valid 
        /// if no warnings occurred.
        /// </summary>
        [Browsable(false)]
        public object Entries
        {
            get { return m_Entries; }
        }

        /// <summary>
        /// Manipulates the current search string by placing new search data within the current string.
        /// This ensures that the new search string is valid.
        /// </summary>
        /// <param name="search">The current search string</param>
        /// <param name="field">Replacement/append field</param>
        /// <param name="val">Replacement/append value</param>
        /// <returns>A newly constructed search string</returns>
        private string BuildSearchString(string search, string field, string val)
        {
            string retVal = search;
            // Empty field or value leaves the string as it is, so setting one half of the pair
            // alone has no effect yet.
            if (field != "" && val != "") //there is work to do...
            {
                // construct a new string
                if (retVal == "") //search string emtpy -- new filter
                    retVal = "(" + field + "=" + val + ")";  
                else
                {
                    // see if the field already exists in the string
                    int index, end;
                    // The whole term start "(field=" is matched, so a field name found inside
                    // another name or inside a value is no hit.
                    index = retVal.IndexOf("(" + field + "=");
                    if (index != -1) //field already in string, replace the value
                    {
                        // Skips the '(', the field name and the '='; for "(cn=bob)" with field
                        // "cn" the value begins at index 4.
                        index += field.Length + 2; //left pointer where value begins
                        end = retVal.IndexOf(")",index); //find the end of the value
                        if (end != -1) //remove current value
                        {
                            // Example: "(cn=bob)" with new value "ann" removes "bob" and inserts
                            // "ann", giving "(cn=ann)".
                            retVal = retVal.Remove(index, end - index);
                            retVal = retVal.Insert(index, val); //add the new value
                        }
                        else //no known end -- append the value
                            retVal = retVal.Insert(index, val) + ")"; 
                    }
                    else //our field is not in the current string, add it.
                        retVal = "(&(" + field + "=" + val + ")" + retVal + ")"; 
                }
            }
            return retVal;
        }
    }
}
