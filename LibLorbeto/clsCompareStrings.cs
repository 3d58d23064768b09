/*
 * Non-generic comparer that orders values ascending after converting both with
 * Conversions.ToString. Operators.CompareString with false compares by character code, so "B"
 * sorts before "a", and a null argument counts as an empty string.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Collections;

namespace LibLorbeto
{
	public class clsCompareStrings : IComparer
	{

		public clsCompareStrings() : base()
		{
		}

		public int Compare(object x, object y)
		{
			int functionReturnValue = 0;

			string sX = Conversions.ToString(x);
			string sY = Conversions.ToString(y);

			//this will sort in ascending order
			if (Operators.CompareString(sX, sY, false) < 0)
			{
				functionReturnValue = -1;
			}
            else if (Operators.CompareString(sX, sY, false) == 0)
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
