/*
 * Sounds the PC speaker through the Win32 Beep call each time the block runs, with the tone set by
 * the Frequency and Duration input pins. The property setters clamp each value into range and
 * report the change through PropertySet before the next run uses it.
 */
using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.ComponentModel;
using System.Drawing.Design;

namespace TalroRix.Sys
{
	[LicenseProvider(typeof(TalroRixLicenseProvider)), ToolboxBitmap(typeof(Beeper))]
	public class Beeper : TalroRix.Component 
	{
		public Beeper()
		{
			CheckLicense();
			AddPin("Frequency", PinType.Input, PinGroup.None);
			AddPin("Duration", PinType.Input, PinGroup.None);
			m_frequency = 1000;
			m_duration = 250;
			m_strHelpUrl = @"Controls\System\Beeper_component.htm";
		}

		[DllImport("Kernel32.dll")]
		public static extern bool Beep(int frequency, int duration);

		int m_frequency;
		public int Frequency
		{
			set
			{
				// Clamps to 37..32767 Hz, so 40000 becomes 32767 and 10 becomes 37.
				m_frequency = System.Math.Max(System.Math.Min(value, 32767), 37);
				PropertySet ("Frequency");
			}
			get{return m_frequency;}
		}

		int m_duration;
		public int Duration
		{
			set
			{
				m_duration = System.Math.Max(System.Math.Min(value, 5000), 50);
				PropertySet("Duration");
			}
			get{return m_duration;}
		}

		protected override void RunBlock()
		{
			Beep (m_frequency,m_duration); //Beep the speaker
		}

		protected override void GenerateDataEvents()
		{
		}
	}
}
