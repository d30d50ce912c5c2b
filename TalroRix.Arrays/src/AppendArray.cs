/*
 * Accumulates arrays row by row: each value set on InputArray is placed after the rows already
 * held in the inherited m_TempArray, so repeated sets stack rows into one growing result. The
 * inherited RunBlock then publishes that accumulated array as OutputArray, and ClearArray or
 * ClearOnOutput starts it over.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using TalroRix.Arrays;

namespace TalroRix.Arrays
{
	/// <summary>
	/// Summary description for AppendArray.
	/// </summary>
	[ToolboxBitmap(typeof(AppendArray))]
	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	public class AppendArray:InsertArrayBase
	{
		#region Constructors and Destructors

		public AppendArray()
		{
			m_strHelpUrl = "Controls\\Array\\Append_Array_component.htm";

			//Add DOs
			AddPin("InputArray",PinType.In,PinGroup.None);
			AddPin("ClearArray",PinType.CIn,PinGroup.None);
			AddPin("OutputArray",PinType.CInOut,PinGroup.Output);
		}

		#endregion
		
		#region Properties Public, Protected and private

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public System.Object InputArray 
		{
			get 
			{
								return m_InputArray;
			}
			set 
			{
				// The insertion row is the row count of the accumulated array: an empty 1-D array
				// counts 0, a non-empty 1-D array counts 1, and a 2-D array counts GetLength(0);
				// for example, 3 held rows put the input at row 3.
				if(m_TempArray != null)
				{
					if(m_TempArray.Rank == 1)
					{
						if(m_TempArray.Length == 0)
						{
							m_ArrayNumber = 0;
						}
						else
						{
							m_ArrayNumber = 1;
						}
					}
					else
					{
						m_ArrayNumber = m_TempArray.GetLength(0);
					}
				}

				// m_ArrayNumber must be set before the base setter runs, because the base setter
				// does the merge.
				base.InputArray = value;
			}
		}

		#endregion
	}
}
