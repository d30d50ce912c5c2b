/*
 * Reads the current local time on each run and publishes it on two outputs. Each output is
 * formatted on its own terms, either as a raw DateTime value or as text. RunBlock fills Value1 and
 * Value2 and sets m_status. GenerateDataEvents then raises DataReady only when that status still
 * reads "No Errors", so a failed format suppresses the event.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Drawing.Design;
using System.Runtime.CompilerServices;
using System.Security.Permissions;
using System.Windows.Forms;

namespace TalroRix.Sys
{
	[LicenseProvider(typeof(TalroRixLicenseProvider)), ToolboxBitmap(typeof(DateTime)),
	Editor(typeof(SystemEditor), typeof(System.ComponentModel.ComponentEditor))]
	public class DateTime : TalroRix.Component 
	{
		public DateTime ()
		{
			CheckLicense();
			m_strHelpUrl = @"Controls\System\Date_time_control.htm";

			//add the outputs
			AddPin("Value1", PinType.Output, PinGroup.Output);
			AddPin("Value2", PinType.Output, PinGroup.Output);
			AddPin("Status", PinType.Output, PinGroup.Status);
		}
		
		//User must select One of the predefined output formats or the custom format
		FORMAT_TYPE m_Format1 = FORMAT_TYPE.StdDateTime;
		FORMAT_TYPE m_Format2 = FORMAT_TYPE.StdDateTime;
		string m_strCustomFormat1 = "";
		string m_strCustomFormat2 = "";


		//redefine the DataReady event
		event EventHandler m_DataReady = null;
		public event EventHandler DataReady
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add { m_DataReady += value; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove { m_DataReady -= value; }
		}

		object m_Value1;
		object m_Value2;

		protected override void RunBlock()
		{
			m_status = "No Errors";
			try
			{
				// Both outputs come from this one reading of Now, so Value1 and Value2 describe
				// the same instant even when they are formatted differently.
				System.DateTime time = System.DateTime.Now;
				if(m_Format1 == FORMAT_TYPE.NumericDateTime)
					m_Value1 = time;
				else
					m_Value1 = time.ToString(SetFormatString(m_Format1, m_strCustomFormat1));
				if(m_Format2 == FORMAT_TYPE.NumericDateTime)
					m_Value2 = time;
				else
					m_Value2 = time.ToString(SetFormatString(m_Format2, m_strCustomFormat2));
			}
			catch(Exception e)
			{
				// A format string that ToString rejects, such as an unknown one-letter specifier,
				// throws FormatException here. Its message then becomes the Status output.
				m_status = e.Message;
				ReportError(e);
			}

		}

		protected override void GenerateDataEvents()
		{
			// Compares against the exact literal that RunBlock stores, so changing one without the
			// other stops DataReady from firing.
			if(m_status == "No Errors")
				RaiseEvent(m_DataReady, RunStyle.Normal);
		}
		

		public FORMAT_TYPE Format1
		{
			set {m_Format1 = value;}
			get {return m_Format1;}
		}
		public FORMAT_TYPE Format2
		{
			set {m_Format2 = value;}
			get {return m_Format2;}
		}
		public string CustomFormat1
		{
			set {m_strCustomFormat1 = value;}
			get {return m_strCustomFormat1;}
		}
		public string CustomFormat2
		{
			set {m_strCustomFormat2 = value;}
			get {return m_strCustomFormat2;}
		}
		[Browsable(false)]
		public object Value1
		{
			get {return m_Value1;}
		}
		[Browsable(false)]
		public object Value2
		{
			get {return m_Value2;}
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

		/// <summary>
		/// Maps a format choice to a .NET DateTime format string using the standard specifiers: G
		/// is short date with long time, F is full date and time, d is short date, D is long date,
		/// and T is long time. CustomFormat passes the user's pattern through unchanged, and an
		/// empty pattern is treated by ToString as G.
		/// </summary>
		private string SetFormatString(FORMAT_TYPE format, string strCustom)
		{
			string strRetVal = "";
			switch (format)
			{
				case FORMAT_TYPE.StdDateTime:
					strRetVal = "G";
					break;
				case FORMAT_TYPE.LongDateTime:
					strRetVal = "F";
					break;
				case FORMAT_TYPE.StdDateOnly:
					strRetVal = "d";
					break;
				case FORMAT_TYPE.LongDateOnly:
					strRetVal = "D";
					break;
				case FORMAT_TYPE.TimeOnly:
					strRetVal = "T";
					break;
				case FORMAT_TYPE.CustomFormat:
					strRetVal = strCustom;
					break;
				default:
					strRetVal = "g";
					break;
			}
			return strRetVal;
		}

		
	}
}
