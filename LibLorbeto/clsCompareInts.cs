/*
 * Non-generic comparer that orders values ascending after converting both with
 * Conversions.ToInteger. Numeric strings therefore compare as numbers: "10" against 9 gives 1. A
 * value that cannot be converted throws.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Collections;

namespace LibLorbeto
{
	public class clsCompareInts : IComparer
	{

		public clsCompareInts():base()
		{
		}

		public int Compare(object x, object y)
		{
			int functionReturnValue = 0;

			int iX = Conversions.ToInteger(x);
			int iY = Conversions.ToInteger(y);

			//this will sort in ascending order
			if (iX < iY)
			{
				functionReturnValue = -1;
			}
            else if (iX == iY)
            {
                functionReturnValue = 0;
            }
            else
            {
                functionReturnValue = 1;
            }
			return functionReturnValue;
		}
	}
}
