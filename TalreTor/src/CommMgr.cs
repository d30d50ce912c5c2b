/*
 * Shares one static table of Win32Comm objects among all CommMgr instances; the first constructor
 * fills it, and GetWin32Comm returns ports 1 to 32.
 */
using System;

namespace TalreTor
{
	/// <summary>
	/// Summary description for CommMgr.
	/// </summary>
	
	public class CommMgr
	{
		public static object[] CommPort;
		public static bool m_Initialized = false;
		private static int m_MAXCOM = 32;
		public CommMgr()
		{
			if (!m_Initialized)
			{
				// Slot 0 is never returned by GetWin32Comm, so a port number equals its index.
				CommPort = new Win32Comm[m_MAXCOM+1];
				for (int i = 0; i < m_MAXCOM+1; i++)
				{
					CommPort[i] = new Win32Comm();
				}
				m_Initialized = true;
			}
		}

		public Win32Comm GetWin32Comm(int num)
		{
			if (num > m_MAXCOM || num < 1) 
			{
				throw new System.ApplicationException("Invalid CommPort number.");
			} 
			return (Win32Comm)CommPort[num];
		}
	}
}
