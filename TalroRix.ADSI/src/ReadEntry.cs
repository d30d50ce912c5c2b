/*
 * Reads one named property from a directory entry and exposes it as outputs. RunBlock takes the
 * entry's name and the property's values. GenerateDataEvents raises DataReady only when that run
 * left m_status at "No Errors". Failures inside RunBlock store their message in m_status and are
 * reported, so no event follows a failed read.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.CompilerServices;
using TalroRix;
using System.DirectoryServices;
using System.Windows.Forms;



namespace TalroRix.ADSI
{
	#region ReadEntry
	/// <summary>
	/// Summary description for ReadEntry.
	/// </summary>
	[ToolboxBitmap(typeof(TalroRix.ADSI.ReadEntry))]
	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	public class ReadEntry : Component
	{
		#region private variables
		private EventHandler DataReadyEvent = null;
		private System.DirectoryServices.DirectoryEntry m_Entry = null;
		private string m_strProperty = "";
		private string m_strEntryName = "";
		private object m_Value = null;
		#endregion

		public ReadEntry()
		{
			CheckLicense();

			m_strHelpUrl = "Controls\\ADSI\\Read_Entry_component.htm";
			//Define Pins
			AddPin("Entry", PinType.Double	, PinGroup.None);
			AddPin("PropertyName"		, PinType.Double	, PinGroup.None);
			AddPin("Value"		, PinType.Variant	, PinGroup.Output);
			AddPin("EntryName"	, PinType.Variant	, PinGroup.Output);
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
				// Entry must be set before the block runs; a null entry throws here and is handled
				// by the catch.
				this.m_strEntryName = this.m_Entry.Name;
				PropertyValueCollection pvc = this.m_Entry.Properties[this.m_strProperty];
				// Exactly one value is exposed as itself; zero or several values expose the whole
				// PropertyValueCollection, so consumers must check Value's type.
				if(pvc.Count == 1)
				{
					this.m_Value = pvc[0];
				}
				else
				{
					this.m_Value = pvc;
				}
			}
			catch (Exception e)
			{
				m_status = e.Message;
				// Report/log the error
				ReportError(e);	
			}
			
		}

		/// <summary>
		/// The status is compared as exact text, so any error message left by RunBlock suppresses
		/// the event.
		/// </summary>
		protected override void GenerateDataEvents()
		{
			//raise the dataevent when in run mode and status is okay
			if(m_status == "No Errors")
			{
		
				RaiseEvent(this.DataReadyEvent, RunStyle.Normal);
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
		[	CategoryAttribute("Inputs"),
		DescriptionAttribute("Property to be read")]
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

		/// <summary>
		/// If a run fails before assigning it, Value keeps the previous run's result.
		/// </summary>
		[Browsable(false)]
		public object Value
		{
			get
			{
				return m_Value;
			}
		}
		[Browsable(false)]
		public string EntryName
		{
			get
			{
				return m_strEntryName;
			}
		}
		#endregion

		/// <summary>
		/// The synchronized accessors lock this instance while changing DataReadyEvent, so
		/// concurrent subscriptions are not lost.
		/// </summary>
		public event System.EventHandler DataReady {
			[MethodImpl(MethodImplOptions.Synchronized)]
			add {
				DataReadyEvent += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove {
				DataReadyEvent -= value;
			}
		}
	}
	#endregion
}
