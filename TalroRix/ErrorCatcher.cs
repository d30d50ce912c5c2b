namespace TalroRix
{
	using System;
	using System.ComponentModel;
	using System.IO;

	/// <summary>
	/// How ErrorCatcher writes an error: its number, then both the block's name and the message.
	/// </summary>
	public enum DisplayFormat
	{
		NumberBoth
	}

	/// <summary>
	/// Catches the errors that the blocks of its form report through ErrorManager, shows the last
	/// one and, with LogToFile set, appends each to FileName. The program goes on.
	/// </summary>
	public class ErrorCatcher : UserControl
	{
		private DisplayFormat m_displayFormat = DisplayFormat.NumberBoth;
		private string m_strFileName = "";
		private bool m_bLogToFile;
		private int m_nErrorCount;
		private string m_strLastError = "";

		public ErrorCatcher()
		{
			Size = new System.Drawing.Size(25, 25);
		}

		public DisplayFormat DisplayFormat
		{
			get { return m_displayFormat; }
			set { m_displayFormat = value; }
		}

		public string FileName
		{
			get { return m_strFileName; }
			set { m_strFileName = value; }
		}

		public bool LogToFile
		{
			get { return m_bLogToFile; }
			set { m_bLogToFile = value; }
		}

		/// <summary>
		/// The last error caught, as DisplayFormat writes it.
		/// </summary>
		[Browsable(false)]
		public string LastError
		{
			get { return m_strLastError; }
		}

		internal void Catch(object sender, Exception e)
		{
			m_nErrorCount++;
			ITalroRix block = sender as ITalroRix;
			string name = block != null ? block.ControlName : sender is Wire ? ((Wire)sender).ControlName : "";
			m_strLastError = string.Format("{0}: {1}: {2}", m_nErrorCount, name, e.Message);
			Text = m_strLastError;
			if (m_bLogToFile && m_strFileName != null && m_strFileName.Length > 0)
			{
				try
				{
					File.AppendAllText(m_strFileName, System.DateTime.Now.ToString() + " " + m_strLastError + Environment.NewLine);
				}
				catch (Exception)
				{
				}
			}
		}
	}
}
