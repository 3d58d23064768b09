/*
 * Sorts string or int arrays in place with Array.Sort, using the library's clsCompareStrings and
 * clsCompareInts comparers. Any exception is logged through the global log and not rethrown, so
 * the caller is never told that a sort failed.
 */
using System;
using Microsoft.VisualBasic.CompilerServices;
namespace LibLorbeto
{

	public class clsArray
	{
		public clsArray() : base()
		{
		}

		public void SortStrings(ref string[] sArr)
		{
			try
            {
                clsCompareStrings v = new clsCompareStrings();
                // Strings are ordered by character code, with null treated as an empty string (see
                // clsCompareStrings).
                System.Array.Sort(sArr, v);
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod());
				ProjectData.ClearProjectError();
			}

		}

		public void SortNumbers(ref int[] sArr)
		{
			try
            {
                clsCompareInts v = new clsCompareInts();

                    // Each element goes through Conversions.ToInteger, which leaves int values
                    // unchanged.
                    System.Array.Sort(sArr, v);

			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod());
				ProjectData.ClearProjectError();
			}
		}
	}

}
