/*
 * Generic IComparer that orders objects of type T by one public property, named at construction
 * and read by reflection on every comparison. The property values must implement IComparable.
 * Descending order is produced by swapping the operands rather than by negating the result.
 */
using Microsoft.VisualBasic.CompilerServices;
using System.Collections.Generic;

namespace LibLorbeto.GenericSortComponent
{
    public sealed  class clsComparer<T> : IComparer<T>
    {

        string mvarSortColumn;
        SortOrder mvarSortOrder;

        public clsComparer(string SortCol, SortOrder SortingOrder)
        {
            mvarSortColumn = "";
            mvarSortOrder = SortOrder.Ascending;

            mvarSortColumn = SortCol;
            mvarSortOrder = SortingOrder;
        }

        public string SortColumn
        {
            get
            {
                return mvarSortColumn;
            }

        }

        public SortOrder SortingOrder
        {
            get
            {
                return mvarSortOrder;
            }

        }

        /// <summary>
        /// Compares 2 objects of Type T.
        /// </summary>
        public int Compare(T x, T y)
        {
            // get the property of the supplied column
            System.Reflection.PropertyInfo pInfo = typeof(T).GetProperty(mvarSortColumn);
            // If T has no public property with that name, pInfo is null and GetValue throws. If
            // x's value is null, the CompareTo call throws.
            int sortResult;

            System.IComparable valX = (System.IComparable)pInfo.GetValue(x, null);
            System.IComparable valY = (System.IComparable)pInfo.GetValue(y, null);

            if (mvarSortOrder == SortOrder.Ascending)
            {
                sortResult = valX.CompareTo(valY);
            }
            else {
                // Swapped operands reverse the order: for values 3 and 5, 5.CompareTo(3) is
                // positive, so 5 sorts first.
                sortResult = valY.CompareTo(valX);
            }

            return sortResult;
        }

        public enum SortOrder
        {
            Ascending,
            Descending
        }

    }
}
