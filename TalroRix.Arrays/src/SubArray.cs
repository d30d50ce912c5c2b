/*
 * Extracts a contiguous, inclusive index range from a one-dimensional array, or from one row of a
 * two-dimensional array, into a new object array. The InputArray setter records validation errors
 * in m_propertyException. RunBlock copies that error into m_operateException, adds range errors of
 * its own, and copies elements only when no error is set. DataReady is raised only after an
 * error-free run.
 */
using System;
using System.Drawing;
using System.Data;
using System.ComponentModel;

using System.Runtime.CompilerServices;


namespace TalroRix.Arrays
{
	/// <summary>
	/// Summary description for SubArray.
	/// </summary>
	[ToolboxBitmap(typeof(SubArray))]
	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	public class SubArray : Component
	{
		/// <summary>
		/// Errors from the InputArray setter are kept until InputArray is assigned again, so a bad
		/// array blocks every run until it is replaced. The second notification holds the error for
		/// the current run.
		/// </summary>
		private ExceptionNotification m_propertyException;
		private ExceptionNotification m_operateException;

		private Array m_InputArray = null;
		private int m_StartIndex = 0;
		private int m_EndIndex = 1;
		private int m_ArrayNumber = 0;
		private object m_OutputArray = null;

		public SubArray()
		{
			CheckLicense();

			m_strHelpUrl = "Controls\\Array\\SubArray_control.htm";

			AddPin("InputArray",  PinType.Input,  PinGroup.None);
			AddPin("StartIndex", PinType.Input,  PinGroup.None);
			AddPin("EndIndex", PinType.Input,  PinGroup.None);
			AddPin("ArrayNumber", PinType.Input, PinGroup.None);
			AddPin("OutputArray", PinType.Output, PinGroup.Output   );			

			m_propertyException = new ExceptionNotification();
			m_operateException = new ExceptionNotification();
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public object InputArray
		{
			get { return m_InputArray; }
			set 
			{ 
				m_propertyException.Clear();
				try
				{
					if (value != null)
					{
						Type t = value.GetType();
						if (!t.IsArray)
						{
							m_propertyException.Exception = new TalroRixException("InputArray property does not contain an array.", ControlName, "InputArray");
						}
						else if (t.GetArrayRank() > 2)
						{
							m_propertyException.Exception = new TalroRixException("InputArray property contains an array that has more than two dimensions.", ControlName, "InputArray");
						}
						else 
						{
							// On an error the previously stored array stays, but the recorded
							// error still blocks RunBlock.
							m_InputArray = value as System.Array;
						}
					}
					else
					{	
						m_propertyException.Exception = new TalroRixException("InputArray is null", ControlName,"InputArray");						
					}				
				}
				catch (Exception) 
				{
				}
				
				PropertySet("InputArray"); 
			}
		}

		[Description("Input array starting index")]
		[Category("Inputs")]
		public int StartIndex
		{
			get { return m_StartIndex; }
			set 
			{ 		
				m_StartIndex = value;
				PropertySet("StartIndex"); 
			}
		}

		[Description("EndIndex <= length of input array")]
		[Category("Inputs")]
		public int EndIndex
		{
			get { return m_EndIndex; }
			set 
			{ 		
				m_EndIndex = value;
				PropertySet("EndIndex"); 
			}
		}

		[Description("Array Number")]
		[Category("Inputs")]
		public int ArrayNumber
		{
			get { return m_ArrayNumber; }
			set 
			{ 		
				m_ArrayNumber = value;
				PropertySet("ArrayNumber"); 
			}
		}		

		[Browsable(false)]
		public object OutputArray
		{
			get { return m_OutputArray; }			
		}

		protected override void RunBlock()
		{
			m_status = "No Errors";

			// A one-dimensional array counts as one row, so only ArrayNumber 0 passes for it.
			int m = 1, n = 0;
			Array innerarray = m_InputArray;

			if (innerarray == null)
			{
				// This goes into the property notification, so the error remains until InputArray
				// is next set.
				m_propertyException.Exception = new TalroRixException("InputArray is null", ControlName,"InputArray");						
			}
			// The setter's error is carried into this run, so it both skips the copy and is
			// reported below.
			m_operateException.Exception = m_propertyException.Exception;
			if(!m_operateException.Flag)
			{
				try
				{	
					if (innerarray.Rank == 2)
					{
						m = innerarray.GetLength(0);
						n = innerarray.GetLength(1);
					}
					else
					{
						n = innerarray.GetLength(0);
					}
					// The checks require StartIndex >= 0, EndIndex between 0 and n-1, EndIndex
					// strictly greater than StartIndex, and ArrayNumber within the rows. The first
					// failing check sets the message.
					if(m_StartIndex < 0 || m_StartIndex > n)
					{
						m_operateException.Exception = new TalroRixException("Value out of range.", ControlName,"StartIndex");		
					}
					else if (m_EndIndex+1 > n || m_EndIndex < 0)
					{
						m_operateException.Exception = new TalroRixException("Value out of range.", ControlName,"EndIndex");		
					}
					else if (m_EndIndex <= m_StartIndex)
					{
						m_operateException.Exception = new TalroRixException("StartIndex must be less than EndIndex.", ControlName);		
					}
					else if (m_ArrayNumber < 0 || m_ArrayNumber >= m)
					{
						m_operateException.Exception = new TalroRixException("Value out of range.", ControlName,"ArrayNumber");		
					}

					if(!m_operateException.Flag)
					{		
						// The range includes both ends. Example: StartIndex 2 and EndIndex 5 give
						// 4 elements, read from indices 2 to 5.
						int subArrayLength = m_EndIndex + 1 - m_StartIndex;
						// The output is always an object array, whatever the input's element type.
						m_OutputArray = Array.CreateInstance(typeof(Object), subArrayLength);
						// For two dimensions, elements are read along dimension 1 from row
						// ArrayNumber.
						if(innerarray.Rank == 2)
						{
							for(int i=0; i< subArrayLength; i++)
							{
								((Array)m_OutputArray).SetValue(m_InputArray.GetValue(m_ArrayNumber, m_StartIndex + i), i);
							}
						}
						else
						{
							for(int i=0; i< subArrayLength; i++)
							{
								((Array)m_OutputArray).SetValue(m_InputArray.GetValue(m_StartIndex + i), i);
							}
						}

					}			
				}
				catch (Exception e)
				{
					// Errors thrown while copying are reported here directly, separately from the
					// notification path below.
					m_status = e.Message;
					ReportError(e);
				}
			}
			
			if(m_operateException.Flag) 
			{			
				m_status = m_operateException.Exception.Message;
				ReportError(m_operateException.Exception);
			}
		}

		public event EventHandler DataReady;

		protected override void GenerateDataEvents()
		{
			if (m_status == "No Errors")
			{
				RaiseEvent(DataReady, RunStyle.Normal);
			}			
		}
	}
}
