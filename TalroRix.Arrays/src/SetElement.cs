/*
 * Writes one element into an internal object array and outputs that array, growing it when
 * GrowArray is on. ArrayIn copies the incoming array into the internal array. RunBlock creates or
 * enlarges the internal array as needed and sets the element at ArrayIndex, or at (ArrayNumber,
 * ArrayIndex) when two-dimensional. ClearArray discards the array.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Runtime.CompilerServices;


namespace TalroRix.Arrays
{
	/// <summary>
	/// Summary description for SetElement.
	/// </summary>
	[ToolboxBitmap(typeof(SetElement))]
	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	public class SetElement : Component
	{
		/// <summary>
		/// This is the working copy that RunBlock writes into and ArrayOut returns. It is an object
		/// array built by ArrayIn or RunBlock, never the caller's array itself.
		/// </summary>
		private Array m_Array = null;
		private object m_InputArray = null;
		private int m_nArrayIndex = 0;
		private int m_nArrayNumber = 0;
		private object m_Element = null;
		private bool m_bGrowArray = true;

		public SetElement()
		{
			CheckLicense();		
			
			m_strHelpUrl = "Controls\\Array\\SetElement_control.htm";
								
			AddPin("ArrayIn" , PinType.Input, PinGroup.None);
			AddPin("Element",  PinType.Input, PinGroup.None);
			AddPin("ArrayIndex", PinType.Input,  PinGroup.None );
			AddPin("ArrayNumber", PinType.Input,  PinGroup.None );
			AddPin("GrowArray", PinType.Input,  PinGroup.None );
			AddPin("ClearArray", PinType.Trigger, PinGroup.None );
			AddPin("ArrayOut" , PinType.Output,       PinGroup.Output   );
			AddPin("Status"   , PinType.Output, PinGroup.Status);
		}

		public event EventHandler DataReady;

		protected override void RunBlock()
		{
			m_status = "No Errors";

			try
			{
				if (m_bGrowArray) 
				{
					// With no array yet, a new one is sized just large enough for the target
					// position.
					if (m_Array == null || !(m_Array.GetType().IsArray))
					{
						// ArrayNumber 0 gives a one-dimensional array, e.g. ArrayIndex 4 gives new
						// Object[5]. A higher ArrayNumber gives a two-dimensional array, e.g.
						// ArrayNumber 2 and ArrayIndex 1 give new Object[3, 2].
						if(m_nArrayNumber < 1)
						{
							m_Array = new Object[m_nArrayIndex+1];
						}
						else
							m_Array = new Object[m_nArrayNumber+1, m_nArrayIndex+1];
					}
				}

				// This is reached only when GrowArray is off and no array was supplied. The catch
				// below turns it into the status message.
				if(m_Array == null)
				{
					throw new ArgumentException("Array In property does not contain an array.",
						"ArrayIn");
				}

				if(m_Array.Rank <= 1 && m_nArrayNumber < 1)
				{
					// Example: a length-3 array with ArrayIndex 5 becomes length 6, with elements
					// 0 to 2 copied and 3 to 5 left null.
					if (m_bGrowArray && m_Array.GetLength(0) <= m_nArrayIndex)
					{
						object[] newarray = new Object[m_nArrayIndex+1];
						m_Array.CopyTo(newarray, 0);
						m_Array = newarray;
					}
				}
				else
				{
					
					if (m_bGrowArray) 
					{
						// A one-dimensional array always gets promoted here, because a nonzero
						// ArrayNumber needs a second dimension.
						if(	m_Array.Rank <= 1 || 
							m_Array.GetLength(0) <= m_nArrayNumber || 
							m_Array.GetLength(1) <= m_nArrayIndex)
						{
							int newRows, newColumns;
							// Example: a length-4 array with ArrayNumber 2 and ArrayIndex 1
							// becomes 3 by 4, with the old elements placed in row 0.
							if(m_Array.Rank <= 1)
							{
								newRows = m_nArrayNumber+1;
								newColumns = Math.Max(m_Array.GetLength(0),m_nArrayIndex+1);

							}
							else
							{
								newRows = Math.Max(m_Array.GetLength(0), m_nArrayNumber+1);
								newColumns = Math.Max(m_Array.GetLength(1), m_nArrayIndex+1);
							}
							
							object[,] newarray = new Object[newRows, newColumns];

							if(m_Array.Rank <= 1)
							{
								for(int i=0; i < m_Array.GetLength(0); i++)
								{
									newarray[0,i] = m_Array.GetValue(i);
								}
							}
							else
							{
								for(int j=0; j < m_Array.GetLength(0); j++)
								{
									for(int k=0; k < m_Array.GetLength(1); k++)
									{
										newarray[j,k] = m_Array.GetValue(j,k);
									}
								}								
							}
							m_Array = newarray;
						}
					}
				}
				
				// With GrowArray off, an out-of-range position makes SetValue throw, and the error
				// becomes the status.
				if (m_Array.Rank > 1)
				{
					m_Array.SetValue(m_Element, m_nArrayNumber, m_nArrayIndex);
				}
				else
				{
					m_Array.SetValue(m_Element, m_nArrayIndex);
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
			if (m_status == "No Errors")
			{
				RaiseEvent(DataReady, RunStyle.Normal);
			}
		}

		[Browsable(false)]
		public object ArrayIn
		{
			get { return m_InputArray; }
			set 
			{ 
				m_InputArray = value;
				// Array.Copy copies in flat element order into an object array of the same shape,
				// so later writes do not touch the caller's array. A non-array or null value drops
				// the working array.
				if(value != null && value.GetType().IsArray)
				{
					int rank = ((Array)value).Rank;
					if(rank > 1)
					{
						int rows = ((Array)value).GetLength(0);
						int columns = ((Array)value).GetLength(1);
						m_Array = new Object[rows,columns];
					}
					else
						m_Array = new Object [((Array)value).GetLength(0)];

					Array.Copy((Array)value, m_Array, ((Array)value).Length);
				}
				else
				{	
					m_Array = null;
				}
				PropertySet("ArrayIn"); 
			}
		}

		[Browsable(false)]
		public object ArrayOut
		{
			get { return m_Array; }
		}

		public int ArrayIndex 
		{
			get { return m_nArrayIndex; }
			set
			{ 
				// Negative indexes are stored as 0.
				if (value >= 0)
				{
					m_nArrayIndex = value;
				}				
				else
				{
					m_nArrayIndex = 0;
				}
				PropertySet("ArrayIndex");
			}
		}

		public int ArrayNumber
		{
			get { return m_nArrayNumber; }
			set 
			{ 
				if (value >= 0)
				{
					m_nArrayNumber = value;
				}
				else
				{
					m_nArrayNumber = 0;
				}
				PropertySet("ArrayNumber");
			}
		}
		
		
		public object Element
		{
			get { return m_Element; }
			set 
			{ 
				m_Element = value;	
				PropertySet("Element");
			}
		}

		public bool GrowArray
		{
			get { return m_bGrowArray; }
			set 
			{ 
				m_bGrowArray = value; 
				PropertySet("GrowArray");
			}
		}

		[Browsable(false)]	
		public object ClearArray
		{			
			set 
			{ 
				// DataReady is raised at once, without running the block. With GrowArray on, the
				// next run builds a fresh array.
				m_Array = null;
				RaiseEvent(DataReady, RunStyle.Normal);
			}
		}
	}
}
