/*
 * Launches an external program with Process each time the block runs, taking the file name and
 * arguments from the CommandLine and Parameters pins. Unless Asynchronous is set, it waits for the
 * program and puts the exit code on Value. A failed launch puts the exception message on Status,
 * and GenerateDataEvents raises DataReady only for the exact "No Errors" status.
 */
using System;
using System.Drawing;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.ComponentModel;
using System.Drawing.Design;

namespace TalroRix.Sys
{
	[LicenseProvider(typeof(TalroRixLicenseProvider)),ToolboxBitmap(typeof(Execute)),
		Editor(typeof(SystemEditor), typeof(System.ComponentModel.ComponentEditor))]
	public class Execute : TalroRix.Component 
	{
		public Execute ()
		{
			CheckLicense();
			m_strHelpUrl = @"Controls\System\Execute_control.htm";

			//add the inputs
			AddPin("CommandLine", PinType.Input, PinGroup.None);
			AddPin("Parameters", PinType.Input, PinGroup.None);
			AddPin("WaitTime", PinType.Input, PinGroup.None);
			AddPin("Asynchronous", PinType.Input, PinGroup.None);
			AddPin("Value", PinType.Output, PinGroup.Output);
			AddPin("Status", PinType.Output, PinGroup.Status);
		}

		//redefine the DataReady event
		event EventHandler m_DataReady = null;
		public event EventHandler DataReady
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add { m_DataReady += value; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove { m_DataReady -= value; }
		}

		string m_strCommandLine = "";
		[Description("Command Line to execute")]
		public string CommandLine
		{
			set
			{m_strCommandLine = value;
				PropertySet("CommandLine");}
			get
			{return m_strCommandLine;}
		}

		string m_strParameters = "";
		[Description("Command line parameters and/or file name.")]
		public string Parameters
		{
			set {m_strParameters = value;PropertySet("Parameters");}
			get {return m_strParameters;}
		}

		/// <summary>
		/// Counts seconds, not milliseconds, and 0 means wait with no limit.
		/// </summary>
		int m_nWaitTime = 1;
		[Description("Time to wait for program to execute.")]
		public int WaitTime
		{
			set{m_nWaitTime = value;PropertySet("WaitTime");}
			get {return m_nWaitTime;}
		}

		bool m_bAsynchronous = false;
		public bool Asynchronous
		{
			set {m_bAsynchronous = value;PropertySet("Asynchronous");}
			get {return m_bAsynchronous;}
		}

		int m_nValue = 0;
		[Browsable(false)]
		public int Value
		{
			get {return m_nValue;}
		}

		protected override void RunBlock()
		{
			m_status = "No Errors";
			try
			{
				Process process = new Process();
				process.StartInfo.Arguments = m_strParameters;
				process.StartInfo.FileName = m_strCommandLine;
				// Reset before starting, so an asynchronous run, a timeout or an absorbed wait
				// error all report 0.
				m_nValue = 0;
				process.Start();
				if(!m_bAsynchronous)
				{
					// The empty catch below absorbs any exception from waiting, so Status still
					// reads "No Errors" and DataReady fires with Value 0.
					try
					{
						// A WaitTime of 5 waits up to 5000 ms.
						if(m_nWaitTime==0)
							process.WaitForExit();
						else
							process.WaitForExit(1000 * m_nWaitTime);
						// After a timeout the program is still running, so HasExited is false and
						// Value keeps 0 while the program goes on.
						if(process.HasExited)
							m_nValue = process.ExitCode;
					}
					catch(Exception)
					{
					}
				}
				// Frees the handle only; a process still running goes on.
				process.Dispose();
			}
			catch(Exception e)
			{
				m_status = e.Message;
				ReportError(e);
			}

		}

		protected override void GenerateDataEvents()
		{
			if(m_status == "No Errors")
				RaiseEvent(m_DataReady, RunStyle.Normal);
		}
		

		protected override bool ShowPropertyPages()
		{
			try
			{
				SystemEditor ppg = new SystemEditor();
				ppg.EditComponent(null, this);
			}
			catch (Exception)
			{
				return false;
			}
			return true;
		}
	}
}
