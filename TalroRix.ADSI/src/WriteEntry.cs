using System;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.CompilerServices;
using TalroRix;
using System.DirectoryServices;
namespace TalroRix.ADSI
{
	#region WriteEntry
	/// <summary>
	/// Summary description for WriteEntry.
	/// </summary>
	[ToolboxBitmap(typeof(TalroRix.ADSI.WriteEntry))]
	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	public class WriteEntry : Component
	{
		#region private variables
		private DirectoryEntry m_Entry = null;
		private string m_strProperty = "";
		private WriteType m_OverwriteOrAdd = WriteType.Overwrite;
		private object m_Value = null;

		#endregion
		
		#region public enums
		[	DescriptionAttribute("Determines whether to add the Value to the property collection, or to overwrite an existing value"),
		CategoryAttribute("Inputs")]
		public enum WriteType
		{
			Overwrite,
			Add
		}
		#endregion


		public WriteEntry()
		{
			CheckLicense();

			m_strHelpUrl = "Controls\\ADSI\\Write_Entry_component.htm";
			//Define Pins
			AddPin("Entry"		, PinType.Object, PinGroup.None);
			AddPin("PropertyName"	, PinType.Object, PinGroup.None);
			AddPin("Value"		, PinType.Double, PinGroup.None);

		}
		#region Block Method overrides
		/// <summary>
		/// Encapsulates the object's runtime behaviour
		/// overriden from Block(.NET)
		/// </summary>
		protected override void RunBlock()
		{
			m_status = "No Errors";
			try
			{
				// Mono's DirectoryServices sends only strings and bytes, so a number goes as its text.
				object value = m_Value is string || m_Value is byte[] ? m_Value : System.Convert.ToString(m_Value, System.Globalization.CultureInfo.InvariantCulture);
				// Overwrite replaces only the first value of the property. Add appends Value to
				// the values already there.
				if(this.m_OverwriteOrAdd == WriteType.Overwrite)
				{
					// This line assumes the property already holds at least one value, since it
					// assigns to index 0.
					this.m_Entry.Properties[this.m_strProperty][0] = value;
					// Changes are held locally until CommitChanges sends them to the directory.
					// Each run commits straight away.
					this.m_Entry.CommitChanges();
				}
				else //This must be an Add
				{
					this.m_Entry.Properties[this.m_strProperty].Add(value);
					this.m_Entry.CommitChanges();
				}

			}
			catch (Exception e)
			{
				// Errors from the directory, such as a missing property or no write access, end up
				// here, and their message becomes the status.
				m_status = e.Message;
				// Report/log the error
				ReportError(e);	
			}
			
		}
	
		#endregion
		
		#region VARIABLES
		[Browsable(false)]
		public System.DirectoryServices.DirectoryEntry Entry
		{
			get
			{
				return m_Entry;
			}
			set
			{
				m_Entry = value;
				PropertySet("Entry");
			}
		}
		///<summary>
		///Property to be written to
		///</summary>
		[	CategoryAttribute("Inputs"),
		DescriptionAttribute("Property to be written to")]
		public string PropertyName
		{
			get
			{
				return m_strProperty;
			}
			set
			{
				m_strProperty = value;
				PropertySet("PropertyName");
			}
		}
		///<summary>
		///Value to be written
		///</summary>
		[	CategoryAttribute("Inputs"),
		TypeConverter(typeof(SimpleObjectConverter)),
		DescriptionAttribute("Value to be written")]
		public object Value
		{
			get
			{
				return m_Value;
			}
			set
			{
				m_Value = value;
				PropertySet("Value");
			}
		}
		///<summary>
		///Determines whether to add the Value to the property collection, or to overwrite an existing value
		///</summary>
		public WriteType OverwriteOrAdd
		{
			get
			{
				return m_OverwriteOrAdd;
			}
			// Unlike the other settable properties, this one does not call PropertySet.
			set
			{
				m_OverwriteOrAdd = value;
			}
		}
		#endregion
	}
	#endregion
}
