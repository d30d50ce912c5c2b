/*
 * Converts bytes to space-separated two-digit hex text and back.
 */
using System;

namespace TalreTor
{
	/// <summary>
	/// Summary description for HexCon.
	/// </summary>
	internal class HexCon
	{
		public static string ByteToString(byte[] InBytes)
		{
			string OutString = "";
			foreach(byte lb in InBytes)
			{
				OutString += string.Format("{0:X2} ", lb);
			}
			return OutString;
		}

		public static byte[] StringToByte(string InString)
		{
			string[] SplitByte = InString.Split(" ".ToCharArray());
			// One less than the token count, for the trailing space ByteToString writes: "0A FF "
			// splits into three tokens, giving two bytes.
			byte[] RetVal = new byte[SplitByte.Length-1];
			for(int ctr = 0;ctr < SplitByte.Length-1;ctr++)
			{
				RetVal[ctr] = System.Convert.ToByte("0x" + SplitByte[ctr], 16);
			}

			return RetVal;
		}
	}
}
