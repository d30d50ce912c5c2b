using System;
using System.ComponentModel;
using TalroRix;
namespace TalreTor
{
	/// <summary>
	/// Writes OutputString to COMn, opening the port first with its settings if it is not open.
	/// With ResponseExpected it then reads the response as SerialIn does (length, terminator,
	/// timeout and format) into StringRead and AmountRead. CloseAfterWrite closes the port at the
	/// end of the run.
	/// </summary>
	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	public class SerialOut : SerialIn
	{
		#region Fields
		string m_OutputString="";
		string m_StringRead="";
		bool m_ResponseExpected=false;
		bool m_CloseAfterWrite=false;
		int m_WriteTimeOut=250;
		int m_AmountWritten=0;
		CommMgr Comm=null;
		#endregion

		public SerialOut()
		{
			m_strHelpUrl="Controls\\COM\\Serial_Write_component.htm";
			// instantiate pins
			AddPin("OutputString", PinType.Input, PinGroup.None);
			Comm=new CommMgr();
		}

		#region Properties
		/// <summary>The text written to the port, as ASCII.</summary>
		[DescriptionAttribute("Input to the Control")]
		public string OutputString
		{
			get{return m_OutputString;}
			set
			{
				m_OutputString=value;
				PropertySet("OutputString");
			}
		}
		/// <summary>The response of the last run: its text, or its bytes in hex ("0A FF ") when ResponseFormat is ByteArray.</summary>
		public string StringRead { get{return m_StringRead;} set{m_StringRead=value;} }
		public bool ResponseExpected { get{return m_ResponseExpected;} set{m_ResponseExpected=value;} }
		public bool CloseAfterWrite { get{return m_CloseAfterWrite;} set{m_CloseAfterWrite=value;} }
		/// <summary>How long (ms) a write may take when this block opens the port; 0 waits until it is written.</summary>
		public int WriteTimeOut { get{return m_WriteTimeOut;} set{m_WriteTimeOut=value;} }
		public int AmountWritten { get{return m_AmountWritten;} set{m_AmountWritten=value;} }
		#endregion

		#region Run
		protected override void RunBlock()
		{
			m_status="No Errors";
			AmountRead=0;
			m_AmountWritten=0;
			m_StringRead="";
			Win32Comm Port=null;
			try
			{
				Port=Comm.GetWin32Comm(CommPort);
				// Reads that return at once, as SerialIn opens the port: its loop has its own timer.
				SerialOpen.Open(Port,CommPort,BaudRate,DataBits,Parity,StopBits,FlowControl,-1,m_WriteTimeOut);
				Port.Write(System.Text.Encoding.ASCII.GetBytes(m_OutputString==null ? "" : m_OutputString));
				m_AmountWritten=Port.AmountWritten;
			}
			catch(Exception e)
			{
				m_status=e.Message;
				ReportError(e);
			}
			// The read is SerialIn's run, which reports its own errors.
			if(m_ResponseExpected && m_status=="No Errors")
			{
				base.RunBlock();
				if(AmountRead>0)
				{
					m_StringRead=ResponseFormat==ResponseFormatValues.String ? (string)Response : HexCon.ByteToString((byte[])Response);
				}
			}
			if(m_CloseAfterWrite && Port!=null && Port.Opened)
			{
				Port.Close();
			}
		}
		#endregion
	}
}
