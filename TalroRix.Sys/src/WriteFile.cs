/*
 * Writes the block's input value to a text file as delimited lines on each run. Scalars, one- and
 * two-dimensional arrays, DataTables and DataSets each get their own layout, and numbers are
 * formatted to a fixed count of decimals. RunBlock opens the target through OpenFile, writes an
 * optional header only to a fresh file, dispatches on the value's type and closes the writer.
 * ReplaceExisting, FileName and OpenFile share the replace flag, the line count and the file
 * number. Together these decide whether to overwrite or append, and when to move to a new file
 * name once MaxLinesPerFile is reached.
 */
using System;
using System.IO;
using System.Data;
using System.Drawing;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace TalroRix.Sys
{
	[LicenseProvider(typeof(TalroRixLicenseProvider)), ToolboxBitmap(typeof(WriteFile)),
	 System.ComponentModel.Editor(typeof(SystemEditor), typeof(ComponentEditor))]
	public class WriteFile : TalroRix.Component
	{
		private object				m_Value;
		private REPLACE_OPTIONS		m_ReplaceExisting;
		private bool				m_bWarnOnOverwrite;
		private object				m_Header;


		private string				m_strFileName		= "";
		/// <summary>
		/// The path actually in use: FileName with its "@" and "&amp;" wildcards expanded.
		/// </summary>
		private string				m_strCurrentFile	= "";
		private int					m_nLineCount		= 0;
		/// <summary>
		/// When true, the next OpenFile overwrites rather than appends. It is set by
		/// ReplaceExisting, FileName and rollover, and cleared after an open unless
		/// ReplaceEveryWrite is chosen.
		/// </summary>
		private bool				m_bReplace			= false;
		/// <summary>
		/// True when the file being opened is new or overwritten, which is the only time the header
		/// is written.
		/// </summary>
		private bool				m_bFirstWrite		= true;
		private string				m_strDelimiter		= ",";
		/// <summary>
		/// Header text cached by the Header setter, using the delimiter current at that moment.
		/// </summary>
		private string				m_strHeader			= "";
		private int					m_nPrecision		= 3;
		/// <summary>
		/// 0 disables rollover to a new file.
		/// </summary>
		private int					m_nMaxLinesPerFile	= 0;
		/// <summary>
		/// Substituted for "&amp;". Each ReplaceWildcard call on a name containing "&amp;"
		/// increments it, and a change of FileName resets it to 0.
		/// </summary>
		private int					m_nFileNumber		= 0;

		// constructor
		public WriteFile()
		{
			this.CheckLicense();
			m_strHelpUrl = @"Controls\System\Write_file_control.htm";
			AddPin("Value", PinType.Input, PinGroup.None);
			AddPin("FileName", PinType.InputEx, PinGroup.None);
			AddPin("ReplaceExisting", PinType.InputEx, PinGroup.None);
			AddPin("LineCount", PinType.Output, PinGroup.Output);
			AddPin("Status", PinType.Output, PinGroup.Status);
		}

		#region Event Handling
		EventHandler dataReady;
		public event EventHandler DataReady
		{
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

		#region Main Body
		protected override void RunBlock()
		{
			m_status = "No Errors";

			StreamWriter sw = null;
			try
			{
				if (m_Value == null)
				{
					// Checked before opening, so a missing input gives an error status without
					// creating or truncating the file.
					throw new ArgumentException("Value cannot be null.", "Value");
				}
				sw = OpenFile();
				// OpenFile returns null when the user declines the overwrite warning; the run then
				// ends with "No Errors" and nothing is written.
				if (sw != null)
				{
					// The line count is set back to 0 after the header, so MaxLinesPerFile counts
					// data lines only.
					if (m_strHeader != "" && m_bFirstWrite)
					{
						WriteString(m_strHeader, sw);
						// Numbers of lines written to file
						m_nLineCount = 0;		// reset to 0 because of header
					}
					// For arrays this tests the element type, so double[,] goes to
					// WriteNumericArray and string[] goes to WriteStringArray. Decimal and any
					// other type is written as text.
					bool bIsNumeric = IsNumeric(m_Value);
					// DataSet and DataTable are tested first; any other non-array value is written
					// as a single line.
					if (m_Value is DataSet)
					{
						foreach (DataTable dt in ((DataSet)(m_Value)).Tables)
						{
							WriteDataTable(dt, sw);
						}
					}
					else if (m_Value is DataTable)
					{
						WriteDataTable((DataTable)m_Value, sw);
					}
					else if (m_Value.GetType().IsArray)
					{
						if (bIsNumeric)
						{
							WriteNumericArray((Array)m_Value, sw);
						}
						else
						{
							WriteStringArray((Array)m_Value, sw);
						}
					}
					else if (bIsNumeric)
					{
						WriteNumeric(m_Value, sw);
					}
					else
					{
						WriteString(m_Value.ToString(), sw);
					}
					sw.Close();
				}
			}
			catch(Exception ex)
			{
				m_status = ex.Message;
				ReportError(ex);
				// Closes the writer on failure so the file handle is released.
				if (sw != null)
				{
					sw.Close();
				}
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
		public string FileName
		{
			get
			{
				return m_strFileName;
			}
			set
			{
				// Only an actual change resets the file number and recomputes the current path;
				// for example "log_&.csv" becomes "log_1.csv". With ReplaceOnStart, the new file
				// is overwritten on its first write.
				if (value != m_strFileName)
				{
					m_strFileName = value;
					if (m_ReplaceExisting == REPLACE_OPTIONS.ReplaceOnStart)
					{
						m_bReplace = true;
					}
					m_nFileNumber = 0;
					// always replace filename when name changes
					m_strCurrentFile = ReplaceWildcard(m_strFileName);
				}
				PropertySet("FileName");
			}
		}

		[Browsable(false)]
		public int LineCount
		{
			get
			{
				return m_nLineCount;
			}
		}

		public object Value
		{
			get
			{
				return m_Value;
			}
			set
			{
				m_Value = value;
				PropertySet("Value");
			}
		}

		public REPLACE_OPTIONS ReplaceExisting
		{
			get
			{
				return m_ReplaceExisting;
			}
			set
			{
				m_ReplaceExisting = value;
				// Any option other than NoReplace makes the next open overwrite; OpenFile later
				// clears the flag unless the option is ReplaceEveryWrite.
				if (m_ReplaceExisting == REPLACE_OPTIONS.NoReplace)
				{
					m_bReplace = false;
				}
				else
				{
					m_bReplace = true;
				}
				PropertySet("ReplaceExisting");
			}
		}

		[Editor(typeof(DelimiterEditor), typeof(System.Drawing.Design.UITypeEditor))]
		public string Delimiter
		{
			get
			{
				return m_strDelimiter;
			}
			set
			{
				m_strDelimiter = value;
			}
		}

		public bool WarnOnOverwrite
		{
			get
			{
				return m_bWarnOnOverwrite;
			}
			set
			{
				m_bWarnOnOverwrite = value;
			}
		}

		public object Header
		{
			get
			{
				return m_Header;
			}
			set
			{
				m_Header = value;
				// Converted immediately, so a later change of Delimiter does not alter the
				// separators in an array header.
				m_strHeader = BuildString(m_Header);
			}
		}

		public int Precision
		{
			get
			{
				return m_nPrecision;
			}
			set
			{
				m_nPrecision = value;
			}
		}

		public int MaxLinesPerFile
		{
			get
			{
				return m_nMaxLinesPerFile;
			}
			set
			{
				m_nMaxLinesPerFile = value;
			}
		}
		#endregion

		#region PropertyPage
		/// <summary>
		/// Opens the property dialog through SystemEditor and returns false only if that throws.
		/// </summary>
		protected override bool ShowPropertyPages()
		{
			try
			{
				SystemEditor ppg = new SystemEditor();
				ppg.EditComponent(null, this);
			}
			catch(Exception)
			{
				return false;
			}
			return true;
		}
		#endregion

		#region Private Methods
		/// <summary>
		/// Array elements are each followed by the delimiter, the last one included: {"a","b"} with
		/// "," gives "a,b,". Elements whose ToString throws, such as null elements, are skipped.
		/// </summary>
		private string	BuildString(object obj)
		{
			string str = "";
			if (obj != null)
			{
				if (obj.GetType().IsArray)
				{
					for (int i = 0; i < ((Array)obj).Length; i++)
					{
						try
						{
							if (m_strDelimiter != "")
							{
								str = str + ((Array)obj).GetValue(i).ToString() + m_strDelimiter;
							}
							else
							{
								str += ((Array)obj).GetValue(i).ToString();
							}
						}
						catch (Exception)
						{
						}
					}
				}
				else
				{
					try
					{
						str = obj.ToString();
					}
					catch (Exception)
					{
					}
				}
			}
			return str;
		}

		/// <summary>
		/// Compares type names, so only the ten listed integral and floating-point types count as
		/// numeric; obj must not be null.
		/// </summary>
		private bool IsNumeric(object obj)
		{
			bool bNumeric = false;
			string strType;
			if (obj.GetType().IsArray)
			{
				strType = obj.GetType().GetElementType().Name;
			}
			else
			{
				strType = obj.GetType().Name;
			}
			if (strType == "Byte" || strType == "SByte" ||
				strType == "Int16" || strType == "UInt16" ||
				strType == "Int32" || strType == "UInt32" ||
				strType == "Int64" || strType == "UInt64" ||
				strType == "Single" || strType == "Double")
			{
				bNumeric = true;
			}
			return bNumeric;
		}

		private void WriteString(string str, StreamWriter sw)
		{
			sw.WriteLine(str);
			m_nLineCount++;
		}

		private void WriteNumeric(object obj, StreamWriter sw)
		{
			// Precision 3 builds "{0:f3}", so 2.5 is written as 2.500.
			string fmt = "{0:f" + m_nPrecision.ToString() + "}";
			try
			{
				sw.WriteLine(fmt, obj);
				m_nLineCount++;
			}
			catch (Exception ee)
			{
				throw ee;
			}
		}

		/// <summary>
		/// A rank-2 array gives one line per row, and a one-dimensional array gives a single line.
		/// Each value is followed by the delimiter, so every line ends with it.
		/// </summary>
		private void WriteStringArray(Array a, StreamWriter sw)
		{
			string line = "";
			try
			{
				if (a.Rank == 2)
				{
					for (int i = 0; i < a.GetLength(0); i++)
					{
						line = "";
						for (int j = 0; j < a.GetLength(1); j++)
						{
							if (m_strDelimiter != "")
							{
								line = line + a.GetValue(i, j).ToString() + m_strDelimiter;
							}
							else
							{
								line += a.GetValue(i, j).ToString();
							}
						}
						sw.WriteLine(line);
						m_nLineCount++;
					}
				}
				else
				{
					for (int i = 0; i < a.GetLength(0); i++)
					{
						if (m_strDelimiter != "")
						{
							line = line + a.GetValue(i).ToString() + m_strDelimiter;
						}
						else
						{
							line += a.GetValue(i).ToString();
						}
					}
					sw.WriteLine(line);
					m_nLineCount++;
				}
			}
			catch (Exception ee)
			{
				throw ee;
			}
		}

		/// <summary>
		/// Uses the same layout as WriteStringArray, with each element formatted to Precision
		/// decimals. For example, double[]{1, 2.5} at precision 1 with "," gives "1.0,2.5,".
		/// </summary>
		private void WriteNumericArray(Array a, StreamWriter sw)
		{
			string fmt = "{0:f" + m_nPrecision.ToString() + "}";
			string line = "";
			try
			{
				if (a.Rank == 2)
				{
					for (int i = 0; i < a.GetLength(0); i++)
					{
						line = "";
						for (int j = 0; j < a.GetLength(1); j++)
						{
							if (m_strDelimiter != "")
							{
								line = line + string.Format(fmt, a.GetValue(i, j)) + m_strDelimiter;
							}
							else
							{
								line += string.Format(fmt, a.GetValue(i, j));
							}
						}
						sw.WriteLine(line);
						m_nLineCount++;
					}
				}
				else
				{
					for (int i = 0; i < a.GetLength(0); i++)
					{
						if (m_strDelimiter != "")
						{
							line = line + string.Format(fmt, a.GetValue(i)) + m_strDelimiter;
						}
						else
						{
							line += string.Format(fmt, a.GetValue(i));
						}
					}
					sw.WriteLine(line);
					m_nLineCount++;
				}
			}
			catch (Exception ee)
			{
				throw ee;
			}
		}

		/// <summary>
		/// Writes a line of column names, then one line per row, then an empty separator line that
		/// is not counted in LineCount.
		/// </summary>
		private void WriteDataTable(DataTable dt, StreamWriter sw)
		{
			string line = "";
			try
			{
				for (int i = 0; i < dt.Columns.Count; i++)
				{
					if (m_strDelimiter != "")
					{
						line = line + dt.Columns[i].ColumnName + m_strDelimiter;
					}
					else
					{
						line += dt.Columns[i].ColumnName;
					}
				}
				sw.WriteLine(line);
				m_nLineCount++;

				for (int i = 0; i < dt.Rows.Count; i++)
				{
					line = "";
					for (int j = 0; j < dt.Columns.Count; j++)
					{
						if (m_strDelimiter != "")
						{
							line = line + dt.Rows[i][j].ToString() + m_strDelimiter;
						}
						else
						{
							line += dt.Rows[i][j].ToString();
						}
					}
					sw.WriteLine(line);
					m_nLineCount++;
				}

				sw.WriteLine();
			}
			catch (Exception ee)
			{
				throw ee;
			}
		}

		private StreamWriter OpenFile()
		{
			StreamWriter sw = null;
			if (m_nMaxLinesPerFile != 0 && m_nLineCount >= m_nMaxLinesPerFile)
			{
				if (m_ReplaceExisting != REPLACE_OPTIONS.NoReplace)
				{
					m_bReplace = true;
				}
				m_strCurrentFile = ReplaceWildcard(m_strFileName);
			}
			try
			{
				// When overwriting, the count restarts and the header will be written. When
				// appending, the header is written only if the file does not exist yet.
				if (m_bReplace)
				{
					m_nLineCount = 0;
					m_bFirstWrite = true;
				}
				else
				{
					if (File.Exists(m_strCurrentFile))
					{
						m_bFirstWrite = false;
					}
					else
					{
						m_bFirstWrite = true;
					}
				}
				// Asks the user only when an existing file is about to be overwritten; answering
				// No returns null.
				if (m_bWarnOnOverwrite)
				{
					if (m_bReplace)
					{
						if (File.Exists(m_strCurrentFile))
						{
							if (MessageBox.Show(m_strCurrentFile + " will be overwritten. Continue?", "Write File", 
								MessageBoxButtons.YesNo, MessageBoxIcon.Warning) == DialogResult.No)
							{
								return null;
							}
						}
					}
				}
				// The second argument is append, so the file is truncated only while m_bReplace is
				// set.
				sw = new StreamWriter(m_strCurrentFile, !m_bReplace);
				// After the first write, we don't overwrite until the max lines count is reached
				if (m_ReplaceExisting != REPLACE_OPTIONS.ReplaceEveryWrite)
				{
					m_bReplace = false;		// Don't want to keep replacing all that we write
				}
			}
			catch (Exception ee)
			{
				throw ee;
			}
			return sw;
		}

		private string ReplaceWildcard(string FileName)
		{
			string strFileName		= FileName;
			// "@" is replaced by the current date in MMddyy form, six digits.
			if (FileName.IndexOf("@") != -1)
			{
				System.DateTime dt = System.DateTime.Now;
				strFileName		= FileName.Replace("@", dt.ToString("MMddyy"));
			}

			// Tested on the unexpanded name; each call with "&" advances the file number before
			// substituting it.
			if (FileName.IndexOf("&") != -1)
			{
				m_nFileNumber++;
				strFileName		= strFileName.Replace("&", m_nFileNumber.ToString());
			}
			// Any substitution means a new path, so the line count restarts for MaxLinesPerFile.
			if (strFileName != FileName)
			{
				// We need to start at 0 if we've started a new file and we're using max lines per file
				m_nLineCount = 0;
			}
			return strFileName;
		}
		#endregion
	}
}
