/*
 * Joins two one-dimensional arrays into a new object array that holds the InputArray1 elements
 * followed by the InputArray2 elements. Each input setter checks its value and records any error
 * in m_exceptionNotification, setting BadProperty. RunBlock reports missing inputs or a pending
 * error, or else builds the joined array. GenerateDataEvents raises DataReady only when the run
 * ended with status "No Errors".
 */
using System;
using System.ComponentModel;
using System.Drawing;
using TalroRix.Arrays;

namespace TalroRix.Arrays
{
	#region Summary
	/// <summary>
	/// Summary description for ConcatArray.
	/// </summary>
	#endregion

	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	[ToolboxBitmap(typeof(ConcatArray))]
	public class ConcatArray:Component
	{
		private System.Array m_InputArray1;
		/// <summary>
		/// While true, the input setters skip clearing m_exceptionNotification, so an error from
		/// one input is kept while the other is set. RunBlock resets it after reporting.
		/// </summary>
		private bool BadProperty = false;
		private System.Array m_InputArray2 = null;
		private System.Object m_OutputArray = null;

		#region Constructors & Destructors

		public ConcatArray()
		{
			CheckLicense();
			m_strHelpUrl = "Controls\\Array\\ConcatArray_control.htm";

			BadProperty = false;

			AddPin("InputArray1",PinType.In,PinGroup.None);
			AddPin("InputArray2",PinType.In,PinGroup.None);
 			AddPin("OutputArray",PinType.CInOut,PinGroup.Output);
		}
		#endregion

		#region Properties Public, Protected and Private

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public System.Object InputArray1
		{
			get
			{
				return m_InputArray1;
			}
			set
			{	
				// Only a clean state is cleared, so a flagged error is not erased by the next
				// assignment.
				if(!BadProperty)
					m_exceptionNotification.Clear();

				try
				{
					if(value != null)
					{
						Type typArray = value.GetType();

						// A non-array value is flagged but does not replace m_InputArray1, which
						// keeps whatever it held before.
						if (!typArray.IsArray)
						{
							m_exceptionNotification.Exception = new TalroRixException("Array1 property does not contain an array.",ControlName,"InputArray1");
							BadProperty = true;
						}
						else if(typArray.IsArray)
						{							
							// A multi-dimensional array is flagged and not kept, so a later run
							// reports the input missing instead of trying to join it.
							m_InputArray1 = value as Array;
							
							if(m_InputArray1.Rank != 1)
							{
								m_exceptionNotification.Exception = new TalroRixException("Array1 property does not contain a one dimensional array.",ControlName,"InputArray1");
								BadProperty = true;
								m_InputArray1 = null;
							}
						}
					}
				}
				catch(Exception ex)
				{

				}

				// PropertySet runs whether or not the value was accepted.
				base.PropertySet("InputArray1");
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public System.Object InputArray2
		{
			get
			{
				return m_InputArray2;
			}
			set
			{
				if(!BadProperty)
					m_exceptionNotification.Clear();

				try
				{
					if(value != null)
					{
						Type typArray = value.GetType();
				
						if (!typArray.IsArray)
						{
							m_exceptionNotification.Exception = new TalroRixException("Array2 property does not contain an array.",ControlName,"InputArray2");
							BadProperty = true;
						}
						else if(typArray.IsArray)
						{							
							// Follows the same checks as InputArray1: a multi-dimensional array is
							// flagged and set to null.
							m_InputArray2 = value as Array;
							
							if(m_InputArray2.Rank != 1)
							{
								m_exceptionNotification.Exception = new TalroRixException("Array2 property does not contain a one dimensional array.",ControlName,"InputArray2");
								BadProperty = true;
								m_InputArray2 = null;
							}
						}
					}
				}
				catch(Exception ex)
				{

				}
				
				base.PropertySet("InputArray2");
			}
	
		}

		[System.ComponentModel.Browsable(false)]
		public System.Object OutputArray
		{
			get {return m_OutputArray;}
		}

		#endregion

		#region RunBlock
		
		protected override void RunBlock()
		{	
			m_status = "No Errors";  

			int arrayLength1;
			Array tempArray1 = m_InputArray1;
			Array tempArray2 = m_InputArray2;
 
			// An input that holds no array is reported unless an earlier error is pending; the
			// result is typed as an object array regardless of the input element types.
			if(!m_exceptionNotification.Flag && tempArray1 == null)
				m_exceptionNotification.Exception = new TalroRixException("Array1 property does not contain an array.",ControlName,"InputArray1");
			if(!m_exceptionNotification.Flag && tempArray2 == null)
				m_exceptionNotification.Exception = new TalroRixException("Array2 property does not contain an array.",ControlName,"InputArray2");

			// The output length is the sum of the input lengths, and the second array is copied in
			// at the end of the first. For example, lengths 2 and 3 give 5 elements, with the
			// second array starting at index 2.
			if(!m_exceptionNotification.Flag)
			{		
				arrayLength1 = tempArray1.Length;
				Array tempArray = Array.CreateInstance(typeof(System.Object),(tempArray1.Length+tempArray2.Length));

				tempArray1.CopyTo(tempArray,0);
				tempArray2.CopyTo(tempArray,arrayLength1);

				// The output is replaced only on success; after an error it keeps the previous
				// result.
				m_OutputArray = tempArray;
			}

			if(m_exceptionNotification.Flag)
			{
				// Storing the message in m_status makes GenerateDataEvents skip DataReady for this
				// run.
				m_status = m_exceptionNotification.Exception.Message;
				ReportError(m_exceptionNotification.Exception);

				BadProperty = false; //Done so that the error isnt raised a second time,if the user chooses to delete the exception item from the error list
			
			}
		}
		#endregion

		#region DataReady

		public event System.EventHandler DataReady;


		protected override void GenerateDataEvents()
		{
			if(m_status == "No Errors") //Everythign went OK
				RaiseEvent(DataReady, RunStyle.Normal);
		}


		#endregion
	}
}
