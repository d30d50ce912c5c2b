/*
 * Configures the insert-array block by setting its help page and registering pins for the input
 * array, the array number, the ClearArray trigger and the output. It exposes ArrayNumber and
 * Overwrite over fields inherited from InsertArrayBase.
 */
using System;
using System.Drawing;
using System.ComponentModel;

namespace TalroRix.Arrays
{
	/// <summary>
	/// Summary description for InsertArray.
	/// </summary>
	[LicenseProvider(typeof(TalroRixLicenseProvider))]
	[ToolboxBitmap(typeof(InsertArray))]
	public class InsertArray : InsertArrayBase
	{
		public InsertArray()
		{
			m_strHelpUrl = "Controls\\Array\\Insert_Array_component.htm";

			AddPin("InputArray", PinType.Input, PinGroup.None);
			AddPin("ArrayNumber" , PinType.Input, PinGroup.None);
			AddPin("ClearArray", PinType.Trigger, PinGroup.None);
			AddPin("OutputArray", PinType.Output, PinGroup.Output   );

		}

		[Category("Inputs")]
		[Description("The array number in which to insert the new array into.")]
		public int ArrayNumber 
		{
			get { return m_ArrayNumber; }
			set 
			{ 
				// Negative numbers are clamped, so -3 is stored as 0.
				m_ArrayNumber = Math.Max(0, value); 
				PropertySet("ArrayNumber");
			}
		}
		
		public bool Overwrite
		{
			get { return m_Overwrite; }
			set
			{
				m_Overwrite = value;
			}
		}

	}
}
