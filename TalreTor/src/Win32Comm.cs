using System;

namespace TalreTor
{
	/// <summary>
	/// Summary description for Win32Comm.
	/// </summary>
	public class Win32Comm
	{
		/// <summary>
		/// Access flags for CreateFile; the port is opened for both reading and writing.
		/// </summary>
		private const uint GENERIC_READ               = 0x80000000;
		private const uint GENERIC_WRITE              = 0x40000000;
		private const int  OPEN_EXISTING              = 3;
		private const int  INVALID_HANDLE_VALUE       = -1;


		[System.Runtime.InteropServices.DllImport("kernel32.dll")]
		private static extern int CreateFile (
			string lpFileName,
			uint dwDesiredAccess,
			int dwShareMode,
			int lpSecurityAttributes,
			int dwCreationDisposition,
			int dwFlagsAndAttributes,
			int hTemplateFile);

		[System.Runtime.InteropServices.DllImport("kernel32.dll")]
		private static extern bool GetCommState(int hFile, ref DCB lpDCB);

		[System.Runtime.InteropServices.DllImport("kernel32.dll")]
		private static extern bool BuildCommDCB(string lpDef, ref DCB lpDCB);

		[System.Runtime.InteropServices.DllImport("kernel32.dll")]
		private static extern bool SetCommState(int hFile, ref DCB lpDCB);
  
		[System.Runtime.InteropServices.DllImport("kernel32.dll")]
		private static extern bool GetCommTimeouts(int hFile,
			ref COMMTIMEOUTS lpCommTimeouts);

		[System.Runtime.InteropServices.DllImport("kernel32.dll")]
		private static extern bool SetCommTimeouts(int hFile,
			ref COMMTIMEOUTS lpCommTimeouts);

		[System.Runtime.InteropServices.DllImport("kernel32.dll")]
		private static extern bool ReadFile(
			int hFile,
			byte[] lpBuffer,
			int nNumberOfBytesToRead,
			ref int lpNumberOfBytesRead,
			ref OVERLAPPED lpOverlapped);

		[System.Runtime.InteropServices.DllImport("kernel32.dll")]
		private static extern bool WriteFile(
			int hFile,
			byte[] lpBuffer,
			int nNumberOfBytesToWrite,
			ref int lpNumberOfBytesWritten,
			ref OVERLAPPED lpOverlapped);

		[System.Runtime.InteropServices.DllImport("kernel32.dll")]
		private static extern bool CloseHandle(int hObject);

		[System.Runtime.InteropServices.DllImport("kernel32.dll")]
		private static extern uint GetLastError();

		private int		PortNum;
		public int AmountRead
		{
			get {return m_AmountRead;}
			set {m_AmountRead = value;}
		}

		public int AmountWritten
		{
			get {return m_AmountWritten;}
			set {m_AmountWritten = value;}
		}

		private int m_AmountRead = 0;
		private int m_AmountWritten = 0;

		private int		BaudRate;
		private byte	ByteSize;
		private byte	FlowControl;
		private byte	Parity;
		private byte	StopBits;
		private		int		ReadTimeout;
		private		int		WriteTimeout;

		public void SetPortNum(int PortNumber) {PortNum = PortNumber;}
		public void SetBaudRate(int br) {BaudRate = br;}
		public void SetByteSize(byte bs) {ByteSize = bs;}
		public void SetFlowControl(byte fc) {FlowControl = fc;}
		public void SetParity(byte p) {Parity = p;}
		public void SetStopBits(byte sb) {StopBits = sb;}
		public void SetReadTimeOut(int to) {ReadTimeout = to;}
		public void SetWriteTimeOut(int to) {WriteTimeout = to;}
		/// <summary>
		/// Field order and int widths follow the Win32 COMMTIMEOUTS layout, which the marshaller
		/// copies field by field.
		/// </summary>
		private struct COMMTIMEOUTS	
		{
			public int ReadIntervalTimeout;
			public int ReadTotalTimeoutMultiplier;
			public int ReadTotalTimeoutConstant;
			public int WriteTotalTimeoutMultiplier;
			public int WriteTotalTimeoutConstant;
		}

		/// <summary>
		/// Field order and sizes must match the Win32 DCB layout because it is passed by reference
		/// to the comm-state calls; flags packs the bit fields into one uint.
		/// </summary>
		public struct DCB
		{
			public int			DCBlength;			/* sizeof(DCB)                     */
			public int			BaudRate;			/* Baudrate at which running       */
			public uint			flags;
			public ushort		wReserved;			/* Not currently used              */
			public ushort		XonLim;				/* Transmit XON threshold          */
			public ushort		XoffLim;			/* Transmit XOFF threshold         */
			public byte			ByteSize;			/* Number of bits/byte, 4-8        */
			public byte			Parity;				/* 0-4=None,Odd,Even,Mark,Space    */
			public byte			StopBits;			/* 0,1,2 = 1, 1.5, 2               */
			public char			XonChar;			/* Tx and Rx XON character         */
			public char			XoffChar;			/* Tx and Rx XOFF character        */
			public char			ErrorChar;			/* Error replacement char          */
			public char			EofChar;			/* End of Input character          */
			public char			EvtChar;			/* Received Event character        */
			public ushort		wReserved1;			/* Fill for now.                   */
		}

		/// <summary>
		/// Passed zeroed, so ReadFile and WriteFile run without an event handle here.
		/// </summary>
		private struct OVERLAPPED
		{
			public int Internal;						/* Reserved                      */
			public int InternalHigh;					/* Reserved                      */
			public int Offset;							/* Reserved                      */
			public int OffsetHigh;						/* Reserved                      */
			public int hEvent;							/* Handle To Event For Notify    */
		}

		private int hComm = INVALID_HANDLE_VALUE;
		public bool Opened = false;

		public Win32Comm()
		{
		}

		/// <summary>
		/// Set port number, baud rate, byte size, parity, stop bits, flow control and timeouts
		/// before calling, since Open copies them into the DCB and timeouts. Throws if the port
		/// cannot be created or the state is rejected.
		/// </summary>
		public void Open()
		{
			DCB dcb							= new DCB();
			COMMTIMEOUTS CommTimeouts		= new COMMTIMEOUTS();
			

			//Create the Port//
			// The device namespace prefix opens every port; the plain name reaches only COM1 to COM9.
			hComm = CreateFile("\\\\.\\COM" + PortNum, 
				GENERIC_READ | GENERIC_WRITE, 0, 0, OPEN_EXISTING, 0, 0);
			// CreateFile returns -1 on failure, so the handle is compared against
			// INVALID_HANDLE_VALUE.
			if (hComm == INVALID_HANDLE_VALUE)
			{
				throw new System.ApplicationException("The Comm Port Can Not Be Opened");
			}
			// Opened becomes true before the state is applied; a rejected state closes the port
			// again before Open throws.
			Opened = true;
			//'Get the port's current state//
			GetCommTimeouts(hComm, ref CommTimeouts);
			// A zero or negative read timeout becomes -1, which also turns the read total constant
			// to 0 below; for example 0 gives interval -1 and constant 0, while 500 gives interval
			// 500 and constant 500.
			if (ReadTimeout <= 0) {ReadTimeout = -1;} 
			CommTimeouts.ReadIntervalTimeout = ReadTimeout;
			CommTimeouts.ReadTotalTimeoutMultiplier = 0;
			if (ReadTimeout == -1){CommTimeouts.ReadTotalTimeoutConstant = 0;}
			else {CommTimeouts.ReadTotalTimeoutConstant = ReadTimeout;}
			CommTimeouts.WriteTotalTimeoutMultiplier = 0;
			CommTimeouts.WriteTotalTimeoutConstant = WriteTimeout;
			SetCommTimeouts(hComm, ref CommTimeouts);
			GetCommState(hComm, ref dcb);
			dcb.BaudRate  = BaudRate;
			// Flags start from zero so no bits from the port's previous state carry over; only
			// binary mode and the bits set below remain.
			dcb.flags = 0x00000000;
			dcb.flags |= 0x00000001;  //Enable binary mode
			//Code for parity setting
			if (Parity > 0) {dcb.flags |= 0x00000002;}
			//Code for Flow Control
			switch (FlowControl)
			{
				// FlowControl follows FlowControlValues: 1 is HARDWARE, 2 is XONXOFF, and any
				// other value falls to the default case.
				case (byte)FlowControlValues.HARDWARE:
					//Hardware flow control
					//CTS, DSR and RLSD are in holding area
					dcb.flags |= 0x0000202C;
					break;
				case (byte)FlowControlValues.XONXOFF:
					//Software flow control
					dcb.XonChar = (char)0x11;	//Ctrl + Q
					dcb.XoffChar = (char)0x13;  //Ctrl+S
					dcb.flags |= 0x00001310;
					break;
				default:
					//No flow control
					//Only DTR and RTS are enabled
					dcb.flags |= 0x00001010;
					//Clear flag flag bits that we are not using
					dcb.flags &= 0x0000FCFF;
					break;
			}
			// These bytes go straight into the DCB, so callers must pass the Win32 codes: parity
			// 0-4 and stop bits 0, 1, 2 for 1, 1.5 and 2.
			dcb.Parity = Parity;
			dcb.ByteSize = ByteSize;
			dcb.StopBits = StopBits;

			
			
			if (!SetCommState(hComm, ref dcb))
			{
				GetLastError();
				Close();
				throw new System.ApplicationException("The Comm Port Can Not Be Opened");
			}
			//Verify that the commstate is correct//
			DCB AfterCommState = new DCB();
			GetCommState(hComm,ref AfterCommState);

		}


		/// <summary>
		/// Safe to call more than once; a second call does nothing because the handle is already
		/// reset.
		/// </summary>
		public void Close()
		{
			if (hComm != INVALID_HANDLE_VALUE)
			{
				CloseHandle(hComm);
				hComm = INVALID_HANDLE_VALUE;
				Opened = false;
			}
		}

		/// <summary>
		/// Returns only the bytes actually read, so the result may be shorter than NumBytes or
		/// empty when the timeout expires. AmountRead holds that same count.
		/// </summary>
		public byte[] Read(int NumBytes)
		{
			byte[] Buffer = new byte[NumBytes];
			byte[] RetBuffer;

			if (hComm != INVALID_HANDLE_VALUE)
			{
				OVERLAPPED		ovlCommPort = new OVERLAPPED();
				int BytesRead = 0;
				// Reset before the call so a failed read leaves AmountRead at 0.
				AmountRead = BytesRead;
				ReadFile(hComm, Buffer, NumBytes, ref BytesRead, ref ovlCommPort);
				RetBuffer = new byte[BytesRead];
				AmountRead = BytesRead;
				Array.Copy(Buffer, RetBuffer, BytesRead);
			}
			else
			{
				throw new System.ApplicationException("The Comm Port Is Not Open");
			}
			return RetBuffer;
			}
	

	/// <summary>
	/// AmountWritten holds the count WriteFile reports, which may be less than WriteBytes.Length
	/// after a write timeout.
	/// </summary>
	public void Write(byte[] WriteBytes)
	{
		if (hComm != INVALID_HANDLE_VALUE)
		{
			OVERLAPPED ovlCommPort = new OVERLAPPED();
			int BytesWritten = 0;
			AmountWritten = BytesWritten;
			WriteFile(hComm, WriteBytes, WriteBytes.Length, ref BytesWritten, ref ovlCommPort);
			AmountWritten = BytesWritten;
		}

		else
		{
			throw new System.ApplicationException("The Comm Port Is Not Open");
		}
	}
	}
}
