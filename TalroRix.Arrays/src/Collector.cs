/*
 * Collects single values into an object array: each set of New stores the value at the current
 * index and advances it, growing the array when the index passes its end. ArrayIndex sets both the
 * current and the start index. After a run, DataReady is raised and, when ClearOnOutput is true,
 * the array is dropped and the index returns to the start. ClearArray resets the same way and
 * raises DataReady at once.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using TalroRix.Arrays;

namespace TalroRix.Arrays
{
	#region Summary
	/// <summary>
	/// Summary description for Collector.
	/// </summary>
	#endregion

	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	[ToolboxBitmap(typeof(Collector))]
	public class Collector:Component
	{
		private System.Object m_Array=null;
		private int m_nArrayIndex=0;
		/// <summary>
		/// Index restored whenever the array is cleared; only the ArrayIndex setter changes it.
		/// </summary>
		private int m_nStartArrayIndex=0;
		private System.Object m_Element=null;
		private bool m_bClearOnOutput=true;

		#region Constructors & Destructors

		public Collector()
		{
			CheckLicense();
			m_strHelpUrl = "Controls\\Array\\Collector_control.htm";
			AddPin("New",PinType.In,PinGroup.None);
			AddPin("ArrayIndex",PinType.In,PinGroup.None);
 			AddPin("ClearArray",PinType.CIn,PinGroup.None);
			AddPin("Array",PinType.CInOut,PinGroup.Output);
			AddPin("Status",PinType.CInOut,PinGroup.Status); 
		}

		#endregion

		#region Events

		/// <summary>
		/// Occurs when the Array is ready to be read 
		/// </summary>
		public event System.EventHandler DataReady;

		protected override void RunBlock()
		{
			m_status = "No Errors";
		}

		protected override void GenerateDataEvents()
		{
    		if(m_status == "No Errors")
			{
				RaiseEvent(DataReady, RunStyle.Normal);
			}

			// Clearing comes after the event, so DataReady handlers still read the filled array.
			if(m_bClearOnOutput)
			{
				m_Array = null;
				m_nArrayIndex = m_nStartArrayIndex;
			}
		}

		#endregion

		#region Properties
		[System.ComponentModel.Browsable(false)]
		public System.Object Array
		{
			get {return m_Array;}
		}

		#endregion

		#region Public properties

		public int ArrayIndex 
		{
			get 
			{
				return m_nArrayIndex;
			}
			set 
			{
				// Negative indexes become 0, and the start index follows, so later clears return
				// to this position.
				if(value >= 0)
					m_nArrayIndex = value;
				else
					m_nArrayIndex= 0;
				
				m_nStartArrayIndex = m_nArrayIndex;
				base.PropertySet("ArrayIndex");
			}

		}

		[System.ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[System.ComponentModel.Browsable(false)]
		public System.Object New 
		{
			get 
			{
				return m_Element;
			}
			set 
			{				
    			m_Element = value;
                               
               // Creation, growth and the store all sit inside this try; any exception is caught
               // and discarded, and PropertySet still runs.
               try
				{  		
                    // create array if one doesn't exist 	
					if(m_Array == null || !m_Array.GetType().IsArray)
						m_Array = 	new Object[m_nArrayIndex+1];
		

					// Grow the array if the index is bigger than the size of the existing array
					if(((Array)m_Array).GetLength(0) <= m_nArrayIndex)
					{
						// The new length is index plus one. For example, length 3 and index 5 give
						// length 6, and slots 3 and 4 stay null.
						Object[] tmpArray = new Object[m_nArrayIndex+1];
			
						((Array)m_Array).CopyTo(tmpArray,0);
			
						m_Array = tmpArray;	
					}

                    // store value
					((Array)m_Array).SetValue(m_Element,m_nArrayIndex);

                    // increment index
					m_nArrayIndex++;
				}
				catch(Exception ex)
				{
				}
                
                base.PropertySet("New");            				
			}
		}


		public bool ClearOnOutput 
		{
			get 
			{
				return m_bClearOnOutput;
			}
			set 
			{
				m_bClearOnOutput = value;
			}

		}


		[System.ComponentModel.Browsable(false)]
		public System.Object ClearArray 
		{
			set 
			{
				m_Array = null;
				m_nArrayIndex = m_nStartArrayIndex;
                // The event fires right after the reset, so handlers see Array as null.
                RaiseEvent(DataReady, RunStyle.Normal);
			}
		}
		#endregion
	}
}
