using System;
using System.ComponentModel;
using TalroRix;
namespace TalreTor
{
	/// <summary>
	/// Opens COMn with its settings, as SerialIn does, and then raises ControlOut so the blocks
	/// wired after it find the port open. A port that is already open keeps its settings.
	/// </summary>
	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	public class SerialOpen : TalroRix.Component
	{
		#region Fields
		int m_CommPort=1;
		BaudValues m_BaudRate=BaudValues.Baud9600;
		DataBitsValues m_DataBits=DataBitsValues.Eight;
		FlowControlValues m_FlowControl=FlowControlValues.None;
		ParityValues m_Parity=ParityValues.None;
		StopBitsValues m_StopBits=StopBitsValues.One;
		int m_ReadTimeOut=250;
		int m_WriteTimeOut=250;
		CommMgr Comm=null;
		#endregion

		public SerialOpen()
		{
			CheckLicense();
			m_strHelpUrl="Controls\\COM\\Serial_Open_component.htm";
			// instantiate pins
			AddPin("CommPort", PinType.Input, PinGroup.None);
			Comm=new CommMgr();
		}

		#region Properties
		[TypeConverter(typeof(TalroRix.SimpleObjectConverter))]
		[DescriptionAttribute("Input to the Control")]
		public int CommPort
		{
			get{return m_CommPort;}
			set
			{
				m_CommPort=value;
				PropertySet("CommPort");
			}
		}
		public BaudValues BaudRate { get{return m_BaudRate;} set{m_BaudRate=value;} }
		public DataBitsValues DataBits { get{return m_DataBits;} set{m_DataBits=value;} }
		public FlowControlValues FlowControl { get{return m_FlowControl;} set{m_FlowControl=value;} }
		public ParityValues Parity { get{return m_Parity;} set{m_Parity=value;} }
		public StopBitsValues StopBits { get{return m_StopBits;} set{m_StopBits=value;} }
		/// <summary>How long (ms) one read of the port waits for a byte; 0 or less returns at once.</summary>
		public int ReadTimeOut { get{return m_ReadTimeOut;} set{m_ReadTimeOut=value;} }
		/// <summary>How long (ms) one write to the port may take; 0 waits until it is written.</summary>
		public int WriteTimeOut { get{return m_WriteTimeOut;} set{m_WriteTimeOut=value;} }
		#endregion

		#region Run
		protected override void RunBlock()
		{
			m_status="No Errors";
			try
			{
				Open(Comm.GetWin32Comm(m_CommPort),m_CommPort,m_BaudRate,m_DataBits,m_Parity,m_StopBits,m_FlowControl,m_ReadTimeOut,m_WriteTimeOut);
			}
			catch(Exception e)
			{
				m_status=e.Message;
				ReportError(e);
			}
		}

		/// <summary>
		/// Applies the settings through SerialIn's lookup tables and opens the port, unless it is
		/// open already. Throws Win32Comm's error when the port can not be opened.
		/// </summary>
		internal static void Open(Win32Comm port, int commPort, BaudValues baudRate, DataBitsValues dataBits,
			ParityValues parity, StopBitsValues stopBits, FlowControlValues flowControl, int readTimeOut, int writeTimeOut)
		{
			if(port.Opened) return;
			port.SetBaudRate(SerialIn.BaudLookUp[(int)baudRate]);
			port.SetByteSize(SerialIn.WordSizeLookUp[(int)dataBits]);
			port.SetParity(SerialIn.ParityLookUp[(int)parity]);
			port.SetPortNum(commPort);
			port.SetReadTimeOut(readTimeOut);
			port.SetWriteTimeOut(writeTimeOut);
			port.SetStopBits(SerialIn.StopBitsLookUp[(int)stopBits]);
			port.SetFlowControl((byte)flowControl);
			port.Open();
		}
		#endregion
	}
}
