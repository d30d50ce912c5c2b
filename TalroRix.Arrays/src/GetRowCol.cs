/*
 * Searches a one- or two-dimensional array for a value and outputs the row and column where it was
 * found, or sets NotFound. The InputArray and SearchValue setters validate their input and record
 * errors. RunBlock uses the stored start position to scan for the value and reports any recorded
 * error. When AutoIncrement is on, the start position moves past each match so repeated runs find
 * later occurrences. GenerateDataEvents raises DataReady on a match or NotFoundReady on a miss,
 * and only when the run had no errors.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Runtime.CompilerServices;

using System.Data;

namespace TalroRix.Arrays
{
	/// <summary>
	/// Summary description for GetRowCol.
	/// </summary>
	[ToolboxBitmap(typeof(GetRowCol))]
	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	public class GetRowCol : Component
	{
		private bool m_autoIncrement;
		private bool m_valueFound;
		private bool m_notFound;
		private int m_startRow;
		/// <summary>
		/// Holds the last StartRow the user set. When the array or search value changes, m_startRow
		/// is restored from here, because auto-increment overwrites m_startRow.
		/// </summary>
		private int m_saveRow;
		private int m_startCol;
		private int m_saveCol;
		/// <summary>
		/// Set when a setter records an error. While it is true, later setters keep the
		/// notification instead of clearing it, so the error survives until RunBlock reports it and
		/// resets the flag.
		/// </summary>
		private bool BadProperty = false;
		private int m_row = 0;
		private int m_col = 0;
		private object m_SearchValue = 0;
		private System.Array m_InputArray = null;

		public GetRowCol()
		{
			CheckLicense();
			
			m_strHelpUrl = "Controls\\Array\\Get_RowCol_component.htm";			
			BadProperty = false;
			
			AddPin("InputArray",  PinType.Input,  PinGroup.None);
			AddPin("SearchValue", PinType.Input,  PinGroup.None);
			AddPin("StartRow", PinType.Input,  PinGroup.None);
			AddPin("StartColumn", PinType.Input,  PinGroup.None);
			AddPin("Row",         PinType.Output, PinGroup.Output   );
			AddPin("Column",         PinType.Output, PinGroup.Output   );
			AddPin("NotFound",    PinType.Output, 2   );			

			m_valueFound = false;
			m_notFound = !m_valueFound;
			m_autoIncrement = true;
			m_startRow = 0;
			m_startCol = 0;
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public object InputArray
		{
			get { return m_InputArray; }
			set
			{				
				if (!BadProperty)
				{
					m_exceptionNotification.Clear();
				}
				try
				{
					// This is a reference comparison, so assigning a different array object
					// restarts the search at the user-set StartRow and StartColumn rather than
					// where auto-increment stopped.
					if (value != m_InputArray)
					{
						m_startRow = m_saveRow;
						m_startCol = m_saveCol;
					}					
					if (value != null)
					{
						Type t = value.GetType();
						if (!t.IsArray)
						{
							m_exceptionNotification.Exception = new TalroRixException("InputArray property does not contain an array.", ControlName, "InputArray");
							BadProperty = true;
						}
						else if (t.GetArrayRank() > 2)
						{
							m_exceptionNotification.Exception = new TalroRixException("InputArray property contains an array that has more than two dimensions.", ControlName, "InputArray");
							BadProperty = true;
						}
						else 
						{
							// Only arrays of rank 1 or 2 are stored. On any error the previously
							// stored array is kept.
							m_InputArray = value as System.Array;
						}
					}
					else
					{	
						m_exceptionNotification.Exception = new TalroRixException("InputArray is null", ControlName,"InputArray");						
						BadProperty = true;
					}				
				}
				catch (Exception) 
				{
				}

				PropertySet("InputArray");
			}
		}

		[Category("Inputs")]
		[Description("Input array starting row.")]
		public int StartRow
		{
			get { return m_startRow; }
			set 
			{ 		
				m_startRow = value;
				m_saveRow = m_startRow;
				PropertySet("StartRow"); 
			}
		}

		[Category("Inputs")]
		[Description("Input array starting column.")]
		public int StartColumn
		{
			get { return m_startCol; }
			set 
			{ 		
				m_startCol = value;
				m_saveCol = m_startCol;
				PropertySet("StartColumn"); 
			}
		}

		[Category("Inputs")]
		[Description("Value to find in the InputArray")]
		[TypeConverter(typeof(NumericInputConverter))]
		public object SearchValue
		{
			get { return m_SearchValue; }
			set 
			{ 
				if (!BadProperty)
				{
					m_exceptionNotification.Clear();
				}					
				// The comparison is by value through object.Equals, so assigning an equal boxed
				// value keeps the current search position.
				if (!object.Equals(value, m_SearchValue))
				{
					m_startRow = m_saveRow;
					m_startCol = m_saveCol;
				}
				// A null value leaves the previous search value in place. An array value records
				// an error and is not stored.
				if (value != null)
				{
					Type t = value.GetType();
					if (t.IsArray)
					{
						m_exceptionNotification.Exception = new TalroRixException("SearchValue property contains an array.", ControlName, "SearchValue");
						BadProperty = true;
					}
					else
					{
						m_SearchValue=value;
					}				
				}
				PropertySet("SearchValue"); 
			}
		}

		[Description("Indicates whether the StartIndex will automatically increment.")]
		[Browsable(true)]
		public bool AutoIncrement
		{
			get { return m_autoIncrement; }
			set { m_autoIncrement = value; }
		}

		[Browsable(false)]
		public int Row
		{
			get { return m_row; }
			set { m_row=value; }
		}

		[Browsable(false)]
		public int Column
		{
			get { return m_col; }
			set { m_col=value; }
		}

		[Browsable(false)]
		public bool NotFound
		{
			get { return m_notFound; }
			set { m_notFound=value; }
		}
		
		protected override void RunBlock()
		{
			Type t;
			int rowlength = 0;
			int collength = 0;

			m_status = "No Errors";			
			m_valueFound = false;			

			if (m_InputArray == null)
			{
				m_exceptionNotification.Exception = new TalroRixException("InputArray is null", ControlName,"InputArray");						
				BadProperty = true;	
			}
			if (!m_exceptionNotification.Flag)
			{
				t= m_InputArray.GetType();
				// For a two-dimensional array, dimension 1 is scanned as rows and dimension 0 as
				// columns, so Row is an index into dimension 1 and Column an index into dimension
				// 0. A one-dimensional array leaves collength at 0, which selects the single-loop
				// branch below.
				if (t.GetArrayRank() < 2)
				{
					rowlength = m_InputArray.GetLength(0);					
				}
				else
				{
					rowlength = m_InputArray.GetLength(1);					
					collength = m_InputArray.GetLength(0);					
				}	
			}
			if (!m_exceptionNotification.Flag)
			{				
				if (collength > 0)
				{
					// Only the first scanned column starts at m_startRow. Every later column
					// starts at row 0.
					int innerLoopStart = m_startRow;						
					for (int j = m_startCol; j < collength; j++)
					{
						if (j> m_startCol)
						{
							innerLoopStart = 0;
						}
						for (int i=innerLoopStart; i<rowlength; i++)
						{
							object inputValue = m_InputArray.GetValue(j, i);
							// A null element matches no search value and is skipped.
							if (inputValue == null)
								continue;
							t = inputValue.GetType();
							try
							{
								// The search value is converted to each element's own type before
								// comparing, so an int 3 matches a double 3.0 element. A value
								// that cannot be converted records "Invalid data type." and ends
								// the scan of that column.
								object searchValue = Convert.ChangeType(m_SearchValue, t);
								if (inputValue.Equals(searchValue))
								{
									m_row=i;
									m_col=j;
									m_valueFound = true;
									break;
								}
							}
							catch
							{
								m_exceptionNotification.Exception = new TalroRixException("Invalid data type.", ControlName, "SearchValue");
								break;
							}
						}
						if(m_valueFound)
							break;					
					}											
					m_notFound = !m_valueFound;
					// The next run resumes one row after the match and wraps to the next column at
					// the end. Example: with GetLength(0)=2 and GetLength(1)=3, a match at column
					// 0, row 2 gives m_startRow 3, which is not below 3, so the next start is
					// column 1, row 0.
					if (m_autoIncrement)
					{
						m_startRow= m_row + 1;
						m_startCol = m_col;

						if (m_startRow >= rowlength)
						{
							m_startCol = m_col + 1;	
							m_startRow = 0;
						}
					}
				}
				else
				{
					for (int i=m_startRow; i<rowlength; i++)
					{
						object inputValue = m_InputArray.GetValue(i);
						if (inputValue == null)
							continue;
						t = inputValue.GetType();
						try
						{
							object searchValue = Convert.ChangeType(m_SearchValue, t);
							if (inputValue.Equals(searchValue))
							{
								m_row=i;
								m_col=0;
								m_valueFound = true;
								break;
							}
						}
						catch
						{
							m_exceptionNotification.Exception = new TalroRixException("Invalid data type.", ControlName, "SearchValue");
							break;
						}
					}									
					m_notFound = !m_valueFound;
					if (m_autoIncrement)
					{
						// The next run starts one element after the match, e.g. a match at index 2
						// makes the next scan begin at index 3.
						m_startRow= m_row + 1;
					}
				}
			}
			// Property and run errors are reported here. Clearing BadProperty lets the next setter
			// clear the notification again.
			if (m_exceptionNotification.Flag)
			{			
				m_status = m_exceptionNotification.Exception.Message;
				ReportError(m_exceptionNotification.Exception);
				BadProperty = false;
			}
		}

		public event EventHandler DataReady;

		public event EventHandler NotFoundReady;

		protected override void GenerateDataEvents()
		{
			// Nothing is raised after an error, because m_status then holds the error message.
			if (m_status == "No Errors")
			{
				if(m_valueFound) 
				{
					RaiseEvent(DataReady, RunStyle.Normal);
				}
				else
				{
					RaiseEvent(NotFoundReady, 2);
				}
			}
		}
	}
}
