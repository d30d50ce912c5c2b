/*
 * Reports the logged-in user name and the machine name as output pins of a licensed block.
 * RunBlock reads both values from System.Environment and records any failure in the status text.
 * GenerateDataEvents raises DataReady only while that status reads "No Errors", so listeners are
 * notified only after a successful read.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace TalroRix.Sys
{
	[LicenseProvider(typeof(TalroRixLicenseProvider)), ToolboxBitmap(typeof(WhoAmI))]
	public class WhoAmI : TalroRix.Component
	{
		private string		m_UserName			= "";
		private string		m_ComputerName		= "";

		// constructor
		public WhoAmI()
		{
			this.CheckLicense();
			m_strHelpUrl = @"Controls\System\Who_Am_I_control.htm";
			AddPin("UserName", PinType.Output, PinGroup.Output);
			AddPin("ComputerName", PinType.Output, PinGroup.Output);
		}

		#region Main Body
		protected override void RunBlock()
		{
			// Reset on each run, so an earlier failure does not suppress later DataReady events.
			m_status = "No Errors";
			try
			{
				m_UserName			= System.Environment.UserName;
				m_ComputerName		= System.Environment.MachineName;
			}
			catch(Exception ex)
			{
				m_status = ex.Message;
				ReportError(ex);
			}
		}
		#endregion

		#region Data Supply Methods
		protected override void GenerateDataEvents()
		{
			if (m_status == "No Errors")
			{
				RaiseEvent(dataReady, RunStyle.Normal);
			}
		}
		#endregion

		#region Properties
		[Category("Outputs"), Description("The logged in user's name"), Browsable(false)]
		public string UserName
		{
			get
			{
				return m_UserName;
			}
		}

		[Category("Outputs"), Description("The computer's name"), Browsable(false)]
		public string ComputerName
		{
			get
			{
				return m_ComputerName;
			}
		}
		#endregion

		#region Event Handling
		EventHandler dataReady;
		public event EventHandler DataReady
		{
			// Synchronized makes add and remove lock the instance, so concurrent subscriptions do
			// not lose handlers.
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				dataReady += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				dataReady -= value;
			}
		}

		#endregion
	}
}
