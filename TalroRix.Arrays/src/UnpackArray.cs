/*
 * Extracts one row of a two-dimensional array into a new object array. The InputArray setter
 * accepts only rank-2 arrays and records other input in m_propertyException. RunBlock copies that
 * error into m_operateException, checks ArrayNumber against the row count, and copies the row.
 * DataReady is raised only when the run had no error.
 */
using System;
using System.Drawing;
using System.Data;
using System.ComponentModel;

using System.Runtime.CompilerServices;


namespace TalroRix.Arrays
{
	/// <summary>
	/// Summary description for UnpackArray.
	/// </summary>
	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	[ToolboxBitmap(typeof(UnpackArray))]
	public class UnpackArray : Component
	{
		/// <summary>
		/// A setter error stays until InputArray is assigned again, and each run copies it into the
		/// run notification.
		/// </summary>
		private ExceptionNotification m_propertyException;
		private ExceptionNotification m_operateException;

		private Array m_InputArray = null;
		private int m_ArrayNumber = 0;
		private object m_OutputArray = null;

		public UnpackArray()
		{
			CheckLicense();

			m_strHelpUrl = "Controls\\Array\\UnpackArray_control.htm";

			AddPin("InputArray",  PinType.Input,  PinGroup.None);
			AddPin("ArrayNumber", PinType.Input,  PinGroup.None);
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
							m_propertyException.Exception = new TalroRixException("Type mismatch.", ControlName, "InputArray");
						}
						else if (t.GetArrayRank() != 2)
						{
							m_propertyException.Exception = new TalroRixException("Type mismatch.", ControlName, "InputArray");
						}
						else 
						{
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

		[Category("Inputs")]
		[Description("Array Number")]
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

			int n = 0, m = 0;

			if (m_InputArray == null)
			{
				m_propertyException.Exception = new TalroRixException("InputArray is null", ControlName,"InputArray");						
			}
			// A setter error carried over here skips the extraction and is reported at the end of
			// the run.
			m_operateException.Exception = m_propertyException.Exception;
			if(!m_operateException.Flag)
			{
				Array innerarray = m_InputArray;
				try
				{		
					m = innerarray.GetLength(0);
					n = innerarray.GetLength(1);
					try
					{
						// Valid row numbers run from 0 to GetLength(0) - 1.
						if(m_ArrayNumber < 0 || m_ArrayNumber > m - 1)
						{
							m_operateException.Exception = new TalroRixException("Index was outside the bounds of the Array.", ControlName,"ArrayNumber");		
						}
						else
						{	
							// Example: for a 3 by 4 array and ArrayNumber 1, the output holds 4
							// elements, [1,0] through [1,3].
							m_OutputArray = Array.CreateInstance(typeof(Object), n);
							for(int i=0; i<n; i++)
							{
								((Array)m_OutputArray).SetValue(m_InputArray.GetValue(m_ArrayNumber,i),i);
							}
						}
					}
					catch (Exception e)
					{
						// Errors thrown while copying set the status and are reported here,
						// without going through the notification.
						m_status = e.Message;
						ReportError(e);
					}
				}
				catch(Exception) 
				{
					// Any failure reading the dimension lengths is reported as the array not being
					// two-dimensional.
					m_operateException.Exception = new TalroRixException("Input array is not two-dimensional", ControlName,"InputArray");		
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
