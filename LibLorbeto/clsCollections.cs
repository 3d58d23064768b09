/*
 * Helpers over clsCollection: two cocktail sorts for string collections, one descending and one
 * ascending, plus builders that turn arrays into keyless collections. Each sort swaps neighbours
 * by removing an item and re-adding it at a 1-based position with a null key, so all keys in the
 * collection are lost. Sort errors are logged and not rethrown, which can leave the collection
 * partly sorted.
 */
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsCollections
    {

        public clsCollections()
        {
        }

        /// <summary>
        /// Sorts descending: the forward pass carries the smallest value to the high end, and the
        /// backward pass carries the largest value to the low end. Empty or one-item collections
        /// skip both loops and finish at once.
        /// </summary>
        public void SortSimpleCollectionReverse_DeletesKeys(clsCollection<string> colUnsorted)
        {
            bool bDone;
            int i;
            int itop;
            int ihigh;
            object pTemp;

            itop = 1;
            ihigh = colUnsorted.Count();

            try
            {

                do
                {
                    bDone = true;
                    var loopTo = ihigh - 1;
                    for (i = itop; i <= loopTo; i++)
                    {
                        if (Operators.CompareString(colUnsorted[i], colUnsorted[i + 1], false) < 0)
                        {
                            bDone = false;
                            pTemp = colUnsorted[i];
                            colUnsorted.Remove(i);
                            // After item i is removed, its old neighbour sits at i; re-adding
                            // after position i swaps them. For B,A,C with i=2, "A" < "C" gives
                            // B,C,A.
                            colUnsorted.Add(Conversions.ToString(pTemp), null, null, i);
                        }
                    }

                    itop = itop + 1;
                    var loopTo1 = itop;
                    for (i = ihigh; i >= loopTo1; i += -1)
                    {
                        // Items are passed without ToString, so a null string compares as empty
                        // here instead of throwing.
                        if (Operators.CompareString(colUnsorted[i], colUnsorted[i - 1], false) > 0)
                        {
                            bDone = false;
                            pTemp = colUnsorted[i];
                            colUnsorted.Remove(i);
                            // Re-adding with Before=i-1 puts the item at 1-based position i-1,
                            // swapping it with its left neighbour.
                            colUnsorted.Add(Conversions.ToString(pTemp), null, (i - 1));
                        }
                    }

                    // The range narrows from both ends each round. The loop ends after a full
                    // round with no swap.
                    ihigh = ihigh - 1;
                }
                while (bDone == false);

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod());
                ProjectData.ClearProjectError();
            }

        }
    

    /// <summary>
    /// Sorts ascending with the same remove-and-re-add swaps and the same two-ended range as the
    /// reverse sort.
    /// </summary>
    public void SortSimpleCollection_DeletesKeys(clsCollection<string> colUnsorted)
    {
        bool bDone;
        int i;
        int itop;
        int ihigh;
        object pTemp;

        itop = 1;
        ihigh = colUnsorted.Count();

        try
        {

            do
            {
                // sorting flag
                bDone = true;
                // scan from top to bottom
                var loopTo = ihigh - 1;
                	for (i = itop; i <= loopTo; i++)
                {
                    // ToString on a null item throws, which stops the sort midway and logs the
                    // error.
                    if (Operators.CompareString(colUnsorted[i].ToString(), colUnsorted[i + 1].ToString(), false) > 0)
                    {
                        // set flag
                        bDone = false;
                        // change positions
                        pTemp = colUnsorted[i];
                        colUnsorted.Remove(i);
                        colUnsorted.Add(Conversions.ToString(pTemp), null, null, i);
                    }
                }

                itop = itop + 1;
                // scan from bottom to top
                var loopTo1 = itop;
                	for (i = ihigh; i >= loopTo1; i += -1)
                {
                    if (Operators.CompareString(colUnsorted[i].ToString(), colUnsorted[i - 1].ToString(), false) < 0)
                    {
                        bDone = false;
                        pTemp = colUnsorted[i];
                        colUnsorted.Remove(i);
                        // Before=i-1 inserts at 0-based i-2, so for A,C,B with i=3 the result is
                        // A,B,C.
                        colUnsorted.Add(Conversions.ToString(pTemp), null, (i - 1));
                    }
                }

                ihigh = ihigh - 1;
            }
            while (bDone == false);

            // And...that's it. Did it make you feel all warm and tingly?
            // I didn't think so.
        } catch (Exception ex)
        {
            ProjectData.SetProjectError(ex);
            Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod());
            ProjectData.ClearProjectError();
        }

    }



    /// <summary>
    /// Items get no keys, so they are reached by position or enumeration. A null array throws,
    /// because the loop is outside any try.
    /// </summary>
    public clsCollection<object> ArrayToCollection(object[] Arr)
    {
        clsCollection<object> cReturn = new clsCollection<object>();

        foreach (var vItem in Arr)
        {
            cReturn.Add(RuntimeHelpers.GetObjectValue(vItem), null, null, null);
        }

        return cReturn;
    }

    public clsCollection<string> ArrayToCollection(string[] Arr)
    {
        clsCollection<string> cReturn = new clsCollection<string>();

        foreach (var sArrItem in Arr)
        {
            cReturn.Add(sArrItem, null, null, null);
        }

        return cReturn;
    }
}
}
