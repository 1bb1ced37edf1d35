/*
 * Holds the twips-per-millimetre factor, which is about 1440 / 25.4, set after the unit's static
 * initialization runs.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace WinForm1
{
	[StructLayout(LayoutKind.Sequential, Pack = 1, Size = 1)]
	internal struct PageLayoutConstants 
	{
		internal static readonly double TwipsInMm;

		static PageLayoutConstants() 
		{
			RuntimeHelpers.RunClassConstructor(typeof(WinForm1.Units.WinForm1).TypeHandle);
			TwipsInMm = 56.7;
		}
	}
}
