/*
 * Reads a text file a few lines per run and outputs them as a string scalar, a vector or a matrix,
 * using doubles when every cell converts. The StreamReader stays open between runs. m_nCurrentLine
 * counts the lines already read, and m_nLineCount is the line the next read should start at. When
 * the two differ, RunBlock rewinds and skips forward. Setting FileName forces a reopen from the
 * LineCount start line. Reaching end of file or the CloseFile action closes the reader, and a
 * later run reopens it and skips back to m_nLineCount.
 */
using System;
using System.Collections;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.IO;
using TalroRix;

namespace TalroRix.Sys
{
	[EditorAttribute(typeof(SystemEditor), typeof(System.ComponentModel.ComponentEditor))]
	[ToolboxBitmap(typeof(ReadFile))]
	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	public class ReadFile : Component
	{
		// Block data
		public event System.EventHandler DataReady;

		private object m_Value;
		/// <summary>
		/// Set once a ReadLine returns null; it then closes the reader at the end of RunBlock.
		/// </summary>
		private bool m_bEndOfFile;

		private string m_strFileName = "";
		/// <summary>
		/// Set only when FileName actually changes, and cleared after a successful reopen.
		/// </summary>
		private bool m_bFileNameChanged = false;
		/// <summary>
		/// Next line to read. LineCount sets it, and each run moves it forward to the line after
		/// the last one read.
		/// </summary>
		private int m_nLineCount = 0;
		private int m_nCurrentLine = 0;
		/// <summary>
		/// Line that a FileName change restarts from, kept apart from m_nLineCount because reading
		/// overwrites that value.
		/// </summary>
		private int m_nStartLine = 0;
		/// <summary>
		/// Zero or less means read to the end of the file in one run.
		/// </summary>
		private int m_nLinesToRead = 1;
		private string m_strDelimiter = ",";

		/// <summary>
		/// Kept open across runs so consecutive runs continue where the last one stopped.
		/// </summary>
		private StreamReader sr = null;

		public ReadFile()
		{
			CheckLicense();
			m_strHelpUrl = @"Controls\System\Read_file_control.htm";

			AddPin("FileName", PinType.StringIn, PinGroup.None);
			AddPin("LineCount", PinType.StringIn, PinGroup.None);
			AddPin("CloseFile", PinType.ActionIn, PinGroup.None);
			AddPin("Value", PinType.StringOut, PinGroup.Output);
			AddPin("EndOfFile", PinType.StringOut, PinGroup.Output);
			AddPin("Status", PinType.StringOut, PinGroup.Status);
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if (sr != null)
				{
					sr.Close();
				}
			}
			base.Dispose(disposing);
		}

		protected override void RunBlock()
		{
			// GenerateDataEvents raises DataReady only while this exact text remains. Every error
			// path below replaces it with the exception message.
			m_status = "No Errors";
			if (m_bFileNameChanged)
			{
				try 
				{
					if (sr != null)
					{
						sr.Close();
						sr = null;
					}
					// Any failure here leaves sr null, so the next run tries to open the file
					// again through the branch below.
					sr = new StreamReader(m_strFileName);
					m_bEndOfFile = false;
					m_nCurrentLine = 0;
					m_nLineCount = m_nStartLine;
					m_bFileNameChanged = false;
				} 
				catch (System.Exception e) 
				{
					m_status = e.Message;
					ReportError(e);
					return;
				}
			}
			if (sr == null) 
			{
				try 
				{
					// Reopens after an end-of-file close or CloseFile, keeping m_nLineCount. Once
					// a file has been read to its end and left unchanged, later runs skip to that
					// end and output an empty string until LineCount is set again.
					sr = new StreamReader(m_strFileName);
					m_bEndOfFile = false;
					m_nCurrentLine = 0;
				} 
				catch (System.Exception e) 
				{
					m_status = e.Message;
					ReportError(e);
					return;
				}
			}
			m_Value = null;

			try 
			{
				// The reader is not positioned at the requested line, either after a reopen or
				// because LineCount was set. Seeking the base stream alone would leave stale
				// buffered text, so DiscardBufferedData follows before skipping m_nLineCount
				// lines.
				if (m_nCurrentLine != m_nLineCount) 
				{
					m_bEndOfFile = false;
					sr.BaseStream.Seek(0,SeekOrigin.Begin);
					sr.DiscardBufferedData();
					for(int i = 0; i < m_nLineCount; i++) 
					{
						if (sr.ReadLine() == null) 
						{
							m_bEndOfFile = true;
							m_nLineCount = i;
						}
					}
					m_nCurrentLine = m_nLineCount;
				}

				if (!m_bEndOfFile) 
				{
					int maxItems = 0;
					int linesProcessed = 0;
					bool endReached = false;
					ArrayList lines = new ArrayList(1000);

					while (!endReached) 
					{
						string str = sr.ReadLine();
						if (str != null) 
						{
							lines.Add(ProcessLine(str));
							maxItems = System.Math.Max(((System.Collections.Specialized.StringCollection)lines[linesProcessed]).Count, maxItems);
						} 
						else 
						{
							m_bEndOfFile = true;
							break;
						}

						m_nCurrentLine ++;
						linesProcessed ++;
						// The limit is checked only when it is positive, so a LinesToRead of 0
						// reads until ReadLine returns null.
						if (m_nLinesToRead > 0 && linesProcessed >= m_nLinesToRead) 
						{
							endReached = true;
						}
					}
					// Stores the resume position. This is also what the LineCount getter returns
					// afterwards.
					m_nLineCount = m_nCurrentLine;

					if (linesProcessed > 0)
					{
						// The shape comes from the line count and the widest line. One line with
						// one item gives a string scalar that is never converted, one line with
						// several items gives a row vector, several lines with one item each give
						// a column vector, and anything else gives a matrix.
						if (linesProcessed == 1) 
						{
							// Read only one line
							if (maxItems == 1) 
							{
								// Output will be scalar
								try 
								{
									m_Value = ((System.Collections.Specialized.StringCollection)lines[0])[0];
								} 
								catch (System.Exception) 
								{
									// No items in the line
								}
							} 
							else 
							{
								// Output will be a row vector
								string[] str1 = new string[maxItems];
								// Every cell is tried, and the double array is used only if all of
								// them convert. The conversion uses the current culture.
								double[] dbl1 = new double[maxItems];
								bool foundNonDouble = false;
								for(int j=0;j<maxItems;j++) 
								{
									str1[j] = ((System.Collections.Specialized.StringCollection)lines[0])[j];

									try 
									{
										dbl1[j] = System.Convert.ToDouble(str1[j]);
									} 
									catch (System.Exception) 
									{
										foundNonDouble = true;
									}
								}
								if (foundNonDouble) 
								{
									m_Value = str1;
								} 
								else 
								{
									m_Value = dbl1;
								}
							}
						} 
						else 
						{
							if (maxItems == 1) 
							{
								// Output will be a column vector
								string[] str2 = new string[linesProcessed];
								// Once one cell fails to convert, the others are no longer tried,
								// because the string array will be used.
								double[] dbl2 = new double[linesProcessed];
								bool foundNonDouble = false;
								for(int i=0;i<linesProcessed;i++) 
								{
									str2[i] = ((System.Collections.Specialized.StringCollection)lines[i])[0];
									if (!foundNonDouble) 
									{
										try 
										{
											dbl2[i] = System.Convert.ToDouble(str2[i]);
										} 
										catch (System.Exception) 
										{
											foundNonDouble = true;
										}
									}
								}
								if (foundNonDouble) 
								{
									m_Value = str2;
								} 
								else 
								{
									m_Value = dbl2;
								}
							} 
							else 
							{
								// Output will be a matrix
								string[,] str3 = new string[linesProcessed,maxItems];
								// Lines shorter than maxItems leave their trailing cells null in
								// str3 and 0 in dbl3. With lines "1,2,3" and "4,x", the cell "x"
								// fails to convert, so the output is a 2x3 string matrix whose
								// cell [1,2] is null.
								double[,] dbl3 = new double[linesProcessed,maxItems];
								bool foundNonDouble = false;
								for(int i=0;i<linesProcessed;i++) 
								{
									for(int j=0;j<((System.Collections.Specialized.StringCollection)lines[i]).Count;j++) 
									{
										str3[i,j] = ((System.Collections.Specialized.StringCollection)lines[i])[j];
										if (!foundNonDouble) 
										{
											try 
											{
												dbl3[i,j] = System.Convert.ToDouble(str3[i,j]);
											} 
											catch (System.Exception) 
											{
												foundNonDouble = true;
											}
										}
									}
								}
								if (foundNonDouble) 
								{
									m_Value = str3;
								} 
								else 
								{
									m_Value = dbl3;
								}
							}
						}
					} 
					else 
					{
						// No lines were read because the reader was already at the end, so the
						// output is an empty string and not null.
						m_Value = "";
					}
				}

				if (m_Value == null)
				{
					m_Value = "";
				}

				if (m_bEndOfFile) 
				{
					// Closing at end of file frees the handle. The next run reopens the file
					// through the sr == null branch.
					InternalCloseFile();
				}
			} 	
			catch (Exception e) 
			{
				m_status = e.Message;
				ReportError(e);
			}
		}

		protected override void GenerateDataEvents()
		{
			// Suppresses DataReady after any run that reported an error.
			if (m_status == "No Errors")
				RaiseEvent(DataReady, RunStyle.Normal);
		}

		#region Visible Properties

		public string FileName
		{
			get
			{
				return m_strFileName;
			}
			set 
			{
				// Assigning the same name again does not reopen the file, so reading keeps its
				// position.
				if (value != m_strFileName)
				{
					m_bFileNameChanged = true;
					m_strFileName = value;
				}
				PropertySet("FileName");
			}
		}
		
		public int LineCount
		{
			get 
			{
				return m_nLineCount;
			}
			set 
			{
				// Moves the next read to this zero-based line and also stores it as the restart
				// line for later FileName changes.
				m_nLineCount = value;
				m_nStartLine = value;
				PropertySet("LineCount");
			}
		}
		#endregion
		#region Hidden Properties
		
		[Browsable(false)]
		public object Value
		{
			get
			{
				return m_Value;
			}
		}
		
		[Browsable(false)]
		public object EndOfFile
		{
			get
			{
				return m_bEndOfFile;
			}
		}
		#endregion
		#region Design-Time Properties
		
		public int LinesToRead
		{
			get 
			{
				return m_nLinesToRead;
			}
			set 
			{
				m_nLinesToRead = value;
			}
		}
		
		[EditorAttribute(typeof(DelimiterEditor), typeof(System.Drawing.Design.UITypeEditor))]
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
		#endregion
		#region Action Properties
		
		[Browsable(false)]
		public object CloseFile
		{
			set
			{
				// Only marks the action; InvokePendingActions performs the close.
				PropertySet("CloseFile");
			}
		}
		#endregion

		#region Block Overrides
		protected override void InvokePendingActions()
		{
            if (ActionPending("CloseFile"))
                InternalCloseFile();
		}

		protected override bool ShowPropertyPages()
		{
			try 
			{
				SystemEditor ppg = new SystemEditor();
				// Any exception from the editor is reported as false instead of being thrown.
				ppg.EditComponent(null, this);
			}
			catch (System.Exception ) 
			{
				return false;
			}
			return true;
		}
		#endregion	
		#region Miscellaneous Functions

		/// <summary>
		/// Splits a line on the whole delimiter string. "a,,b" gives "a", "" and "b". "a," gives
		/// only "a", because the loop ends when the rest of the line is empty. An empty line gives
		/// one empty item, and an empty delimiter keeps the whole line as one item.
		/// </summary>
		private StringCollection ProcessLine(string strLine) 
		{
			int delimPos = 0;
			string strBuffer = strLine;
			string strBufInner;
			StringCollection items = new StringCollection();

			if (strBuffer != "") 
			{
				while (strBuffer.Length > 0) 
				{
					if (m_strDelimiter != "") 
					{
						delimPos = strBuffer.IndexOf(m_strDelimiter, 0);
					}
					else 
					{
						delimPos = -1;
					}
					if (delimPos == -1) 
					{
						items.Add(strBuffer);
						break;
					}
					else 
					{
						strBufInner = strBuffer.Substring(0, delimPos);
						// Removes the item together with its delimiter, so multi-character
						// delimiters are skipped in full.
						strBuffer = strBuffer.Remove(0, delimPos+m_strDelimiter.Length);
						items.Add(strBufInner);
					}
				}
			} 
			else 
			{
				items.Add("");
			}

			return items;
		}

		private void InternalCloseFile() 
		{
			if (sr != null) 
			{
				sr.Close();
				sr = null;
			}
		}
		#endregion
	}
}
