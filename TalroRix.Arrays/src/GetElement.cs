/*
 * Reads one element from an array. The Array setter keeps only array values and stores null
 * otherwise, and ArrayIndex and ArrayNumber turn negative values into 0. RunBlock reads the
 * element at (ArrayNumber, ArrayIndex) from a multi-dimensional array, or at ArrayIndex from a 1-D
 * array when ArrayNumber is 0. Any failure puts the exception message in m_status and reports it,
 * so DataReady is raised only after a successful read.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using TalroRix.Arrays;

namespace TalroRix.Arrays
{
	#region Summary
	/// <summary>
	/// Summary description for GetElement.
	/// </summary>
	#endregion

	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	[ToolboxBitmap(typeof(GetElement))]
	public class GetElement:Component
	{
		private System.Object m_Array=null;
		private int m_nArrayIndex = 0;
		private int m_nArrayNumber=0;
		private System.Object m_Element=null;
		
		#region Constructors & Destructors
	
		public GetElement()
		{
			CheckLicense();
			m_strHelpUrl = "Controls\\Array\\GetElement_control.htm";
			AddPin("Array",PinType.In,PinGroup.None);
			AddPin("ArrayIndex",PinType.In,PinGroup.None);
			AddPin("ArrayNumber",PinType.In,PinGroup.None);
			AddPin("Element",PinType.CInOut,PinGroup.Output);
			AddPin("Status",PinType.CInOut,PinGroup.Status);		
		}
		#endregion 
		
		#region Events

		/// <summary>
		/// Occurs when there is data in the Element- ready to be read 
		/// </summary>
		public event System.EventHandler DataReady;


		protected override void RunBlock()
		{
			m_status = "No Errors";

			try
			{
				//Check if an array was sent with the method call- proceed only if an array is received
				if(m_Array == null)
				{
					throw new System.ArgumentException("Array property does not contain an array.","Array");
				}

				// GetValue with two indexes needs exactly two dimensions; a rank-3 array throws
				// here, and the exception is caught below.
				if(((Array)m_Array).Rank > 1)
				{
					m_Element = ((Array)m_Array).GetValue(m_nArrayNumber,m_nArrayIndex);
				}
				else if(m_nArrayNumber == 0)
				{
					m_Element = ((Array)m_Array).GetValue(m_nArrayIndex);
				}
				else
				{
					throw new System.IndexOutOfRangeException("Index was outside the bounds of the array.");
				}					
			
			}
			catch(Exception ex)
			{
				// Element keeps its previous value when the read fails.
				m_status = ex.Message;
				ReportError(ex);
			}
		}

		protected override void GenerateDataEvents()
		{
			if(m_status == "No Errors") //Everythign went OK
				RaiseEvent(DataReady, RunStyle.Normal);
		}
		#endregion

		#region Properties
		[System.ComponentModel.Browsable(false)]
		public System.Object Array
		{
			get 
			{
				return m_Array;
						}
			set 
			{
				// A non-array value clears m_Array, so the next run raises the missing-array
				// error.
				if(value != null && value.GetType().IsArray)
				{
					m_Array = value;
				}
				else
				{
					m_Array = null;
				}

				base.PropertySet("Array");	
			}
		}

		public int ArrayIndex 
		{
			get 
			{
				return m_nArrayIndex;
			}
			set 
			{
				if(value >= 0)
					m_nArrayIndex = value;
				else
					m_nArrayIndex = 0;

				base.PropertySet("ArrayIndex");	
			}

		}

		public int ArrayNumber
		{
			get 
			{
				return m_nArrayNumber;
			}
			set 
			{
				if(value >= 0)
					m_nArrayNumber = value;
				else
					m_nArrayNumber= 0;

				base.PropertySet("ArrayNumber");	
			}

		}

		[System.ComponentModel.Browsable(false)]
				public System.Object Element 
		{
			get 
			{
				return m_Element;
			}
		}
		
		#endregion

	}
}
