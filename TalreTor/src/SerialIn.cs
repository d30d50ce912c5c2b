/*
 * Reads a response from a serial port as a diagram block. RunBlock configures and opens the port
 * if needed. It then reads one byte at a time into a growing buffer until a terminator arrives,
 * the count reaches ResponseLength, a timer sets the shared done flag, or the diagram stops. The
 * result is stored through Response as ASCII text or raw bytes, with the count in AmountRead, and
 * GenerateDataEvents raises DataReady when the run succeeded.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using TalroRix;
namespace TalreTor{
	[ToolboxBitmap(typeof(SerialIn))]
	[EditorAttribute(typeof(SerialInEditor), typeof(System.ComponentModel.ComponentEditor))]
	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	public class SerialIn : TalroRix.Component 
	{
		byte[] m_ByteArray;
		/// <summary>
		/// Each table is indexed by the integer value of its enum setting, so a BaudValues value of
		/// 0 selects 9600 and 1 selects 1200. The enum order and the table order must agree.
		/// </summary>
		internal static int[] BaudLookUp = new int[]{9600,1200,2400,4800,19200,38400,57600,115200};
		/// <summary>
		/// Index 0 gives 8 data bits and indexes 1 to 4 give 4 to 7; the parity and stop-bit tables
		/// return their index unchanged.
		/// </summary>
		internal static byte[] WordSizeLookUp = new byte[]{8,4,5,6,7};
		internal static byte[] ParityLookUp = new byte[]{0,1,2,3,4};
		internal static byte[] StopBitsLookUp = new byte[]{0,1,2};
		private System.Timers.Timer m_readTimer;
		/// <summary>
		/// Shared with OnTimeOut, which runs on a timer thread and sets it to true to end the read
		/// loop.
		/// </summary>
		private bool m_bDoneReading;
		Int16 m_CommPort=1;
		TerminatorTypeValues m_TerminatorType=TerminatorTypeValues.None;
		string m_InputStr="";
		bool m_CloseOnRead=false;
		BaudValues m_BaudRate=BaudValues.Baud9600;
		FlowControlValues m_FlowControl=FlowControlValues.None;
		DataBitsValues m_DataBits=DataBitsValues.Eight;
		StopBitsValues m_StopBits=StopBitsValues.One;
		ParityValues m_Parity=ParityValues.None;
		Int16 m_ReadTimeOut=250;
		int m_AmountRead=0;
		ResponseFormatValues m_ResponseFormat=ResponseFormatValues.String;
		int m_ResponseLength=0;
		/// <summary>
		/// Bytes gathered by the current read. The array is rebuilt one byte longer on each
		/// successful read and cut back when a terminator is found.
		/// </summary>
		byte[] m_CurrentBytes=null;
		CommMgr Comm=null;
		public SerialIn () 
		{
			CheckLicense();	
			m_strHelpUrl="Controls\\COM\\Serial_Read_component.htm";
			// instantiate pins
			AddPin("CommPort", PinType.Input, PinGroup.None);

			AddPin("ResponseLength", PinType.Input, PinGroup.None);
			AddPin("Response", PinType.Output, PinGroup.Input1);
			AddPin("AmountRead", PinType.Output, PinGroup.Input1);

			m_readTimer=new System.Timers.Timer();
			m_readTimer.Enabled=false;
			m_readTimer.Stop();
			m_readTimer.Elapsed+=new System.Timers.ElapsedEventHandler(this.OnTimeOut);
			m_bDoneReading=true;
			Comm=new CommMgr();
		}
		[TypeConverter(typeof(TalroRix.SimpleObjectConverter))]
		[DescriptionAttribute("Input to the Control")]
		public int CommPort 
		{
			get{return m_CommPort;}
			set	
			{
				m_CommPort=(Int16)value;
				PropertySet("CommPort");
			}
		}
		public int AmountRead 
		{
			get{return m_AmountRead;}
			set{m_AmountRead=value;}
		}
		public bool CloseOnRead 
		{
			get{return m_CloseOnRead;}
			set{m_CloseOnRead=value;}
		}
		public int ReadTimeOut 
		{
			get{return m_ReadTimeOut;}
			set{m_ReadTimeOut=(Int16)value;}
		}
		public BaudValues BaudRate 
		{
			get{return m_BaudRate;}
			set{m_BaudRate=value;}
		}
		public FlowControlValues FlowControl 
		{
			get{return m_FlowControl;}
			set{m_FlowControl=value;}
		}
		public DataBitsValues DataBits 
		{
			get{return m_DataBits;}
			set{m_DataBits=value;}
		}
		public StopBitsValues StopBits 
		{
			get{return m_StopBits;}
			set{m_StopBits=value;}
		}
		public ParityValues Parity 
		{
			get{return m_Parity;}
			set{m_Parity=value;}
		}
		public TerminatorTypeValues TerminatorType 
		{
			get{return m_TerminatorType;}
			set{m_TerminatorType=value;}
		}
		/// <summary>
		/// Returns the text or the byte array depending on ResponseFormat. Each is kept in its own
		/// field, so switching the format exposes whatever the other field last held.
		/// </summary>
		public object Response
		{
			get
			{
				if(m_ResponseFormat==ResponseFormatValues.String)
				{
					return m_InputStr;
				}
				else
				{
					return m_ByteArray;
				}
			}
			set
			{
				// Null clears the bytes, so a run that reads nothing leaves no bytes of an earlier run.
				if(value==null)
				{
					m_ByteArray=null;
				}
				else
				{
					if(value is String)
					{
						m_InputStr=value.ToString();
					}
					else
					{
						m_ByteArray=(byte[])value;
					}
				}
			}
		}
		public ResponseFormatValues ResponseFormat 
		{
			get{return m_ResponseFormat;}
			set{m_ResponseFormat=value;}
		}
		public int ResponseLength 
		{
			get{return m_ResponseLength;}
			set
			{
				m_ResponseLength=value;
				PropertySet("ResponseLength");
			}

		}
		protected override void RunBlock()
		{
			m_status ="No Errors";
			Win32Comm Port=Comm.GetWin32Comm(m_CommPort);
			try
			{
				if(!Port.Opened)
				{
					
					// These settings apply only when the port is not yet open; a port that is
					// already open keeps the settings it was opened with.
					Port.SetBaudRate(BaudLookUp[(int)m_BaudRate]);
					Port.SetByteSize(WordSizeLookUp[(int)m_DataBits]);
					Port.SetParity(ParityLookUp[(int)m_Parity]);
					Port.SetPortNum(m_CommPort);
					Port.SetReadTimeOut(-1);
					Port.SetStopBits(StopBitsLookUp[(int)m_StopBits]);
					Port.SetFlowControl((byte)m_FlowControl);
					Port.Open();
				}

				if(Port.Opened)
				{
					m_bDoneReading=false;
					// A ReadTimeOut of zero or less starts no timer, so the loop then ends only on
					// length, terminator or a diagram stop.
					if(m_ReadTimeOut>0)
					{
						m_readTimer.Interval=m_ReadTimeOut;
						m_readTimer.Enabled=true;
						m_readTimer.Start();
					}
					AmountRead=0;
					m_CurrentBytes=null;
					System.Text.ASCIIEncoding Enc=new System.Text.ASCIIEncoding();
					// With no length and no terminator, no byte is read: Response becomes an empty
					// string, or null in byte format.
					if(m_ResponseLength==0 && m_TerminatorType==TerminatorTypeValues.None)
					{
						m_bDoneReading=true;
					}
					while(!m_bDoneReading && !Diagram.ShouldTerminate())
					{
						YieldBlock();
						byte[] TmpBytes=Port.Read(1);
						// A read that returns no byte adds nothing, and the loop keeps polling
						// until the timer, a terminator or a stop request ends it.
						if(TmpBytes.Length==1)
						{
							m_CurrentBytes=GetCurrentBytes(m_CurrentBytes,TmpBytes);
							AmountRead+=Port.AmountRead;
							if(m_TerminatorType==TerminatorTypeValues.None)
							{
								// Without a terminator the read ends when the count equals
								// ResponseLength exactly; with a length of 5 it ends after the
								// fifth byte.
								if(AmountRead==m_ResponseLength)
								{
									m_bDoneReading=true;
								}
							}
							else if (m_TerminatorType!=TerminatorTypeValues.None)
							{
								// Each terminator check looks only at the newest bytes, removes
								// the terminator from both the buffer and the count, and ends the
								// read. With CRLF, the bytes 'O','K',13,10 become 'O','K' and
								// AmountRead drops from 4 to 2. ResponseLength does not end a read
								// that uses a terminator.
								if(m_TerminatorType==TerminatorTypeValues.CRLF)
								{
									//Trim Off Last 2 chars
									if(m_CurrentBytes.Length>1 && m_CurrentBytes[m_CurrentBytes.Length-2]==13 && m_CurrentBytes[m_CurrentBytes.Length-1]==10)
									{
										AmountRead-=2;
										m_CurrentBytes=TrimBytes(m_CurrentBytes,2);
										m_bDoneReading=true;
									}
								}
								else if(m_TerminatorType==TerminatorTypeValues.LF)
								{
									//Trim Off Last 1 chars
									if(m_CurrentBytes[m_CurrentBytes.Length-1]==10)
									{
										AmountRead-=1;
										m_CurrentBytes=TrimBytes(m_CurrentBytes,1);
										m_bDoneReading=true;
									}
								}
								else if(m_TerminatorType==TerminatorTypeValues.NULL)
								{
									//Trim Off Last 1 char
									if(m_CurrentBytes[m_CurrentBytes.Length-1]==0)
									{
										AmountRead-=1;
										m_CurrentBytes=TrimBytes(m_CurrentBytes,1);
										m_bDoneReading=true;
									}
								}
								else if(m_TerminatorType==TerminatorTypeValues.FormFeed)
								{
									//Trim Off Last 1 chars
									if(m_CurrentBytes[m_CurrentBytes.Length-1]==12)
									{
										AmountRead-=1;
										m_CurrentBytes=TrimBytes(m_CurrentBytes,1);
										m_bDoneReading=true;
									}
								}
								else if(m_TerminatorType==TerminatorTypeValues.CR || m_TerminatorType==TerminatorTypeValues.ETX)
								{
									//Trim Off Last 1 chars
									if(m_CurrentBytes[m_CurrentBytes.Length-1]==(m_TerminatorType==TerminatorTypeValues.CR ? 13 : 3))
									{
										AmountRead-=1;
										m_CurrentBytes=TrimBytes(m_CurrentBytes,1);
										m_bDoneReading=true;
									}
								}
							}
						}
						
					}
					// Stopped here so a timer left running by a read that ended early cannot end
					// the next read.
					m_readTimer.Stop();
					if(m_ResponseFormat==ResponseFormatValues.String)
					{
						// A count of zero gives empty text. This also covers a buffer trimmed to
						// null when only the terminator arrived.
						if(m_AmountRead>0)
						{
							Response=Enc.GetString(m_CurrentBytes,0,m_CurrentBytes.Length);
						}
						else
						{
							Response="";
						}
					}
					else
					{
						Response=m_CurrentBytes;
					}
					// Response is already stored when this throws, so a read with a length that
					// got nothing leaves an empty result beside the error status.
					if(m_ResponseLength>0 && m_AmountRead<=0)
					{
						throw new ApplicationException("Nothing was read from port");
					}
				}
			}
			catch(Exception e)
			{
				m_status=e.Message;
				ReportError(e);
			}
			finally
			{
				// Runs after errors too, so CloseOnRead closes the port even when the read failed.
				if(m_CloseOnRead && Port!=null && Port.Opened)
				{
					Port.Close();
				}
			}
	
		}
		/// <summary>
		/// Returns a new array holding previous and then current, or null when both are null or
		/// empty; {65} and {66} give {65,66}.
		/// </summary>
		protected byte[] GetCurrentBytes(byte[] previous, byte[] current)
		{
			int AmountInArray=0;
			if (previous!=null)
			{
				AmountInArray+=previous.Length;
			}
			if (current!=null)
			{
				AmountInArray+=current.Length;
			}
			if(AmountInArray==0) return null;
			byte[] b= new byte[AmountInArray];
			int pos=0;
			if(previous!=null)
			{
				for (int j=0;j<previous.Length;j++)
				{
					b[pos]=previous[j];
					pos++;
				}
			}
			if(current!=null)
			{
				for (int j=0;j<current.Length;j++)
				{
					b[pos]=current[j];
					pos++;
				}
			}
			return b;
		}
		/// <summary>
		/// Returns a copy without the last trim bytes, or null when nothing would remain, so
		/// {13,10} trimmed by 2 gives null.
		/// </summary>
		protected byte[] TrimBytes(byte[] current, int trim)
		{
			if(current==null) return current;
			if(current.Length<=trim) return null;
			byte[] b= new byte[current.Length-trim];
			for (int j=0;j<(current.Length-trim);j++)
			{
				b[j]=current[j];
			}
			return b;
		}
		/// <summary>
		/// Stopping the timer makes it fire once per read; the read loop sees the flag on its next
		/// pass.
		/// </summary>
		protected void OnTimeOut(object sender,System.Timers.ElapsedEventArgs e)
		{
			m_readTimer.Stop();
			m_readTimer.Enabled=false;
			m_bDoneReading=true;
		}
		public event EventHandler DataReady;
		/// <summary>
		/// DataReady fires only when the last run kept the status text set at the start of RunBlock
		/// and read at least one byte.
		/// </summary>
		protected override void GenerateDataEvents()
		{
			if(m_status=="No Errors" && m_AmountRead>0)
			{
				RaiseEvent(DataReady,PinGroup.Input1);
			}
		}
		protected override bool ShowPropertyPages(){
			try{
				SerialInEditor Editor=new SerialInEditor();
				Editor.EditComponent(null,this);
			}
			catch{ return false; }
			return true;
		}
	}
}
