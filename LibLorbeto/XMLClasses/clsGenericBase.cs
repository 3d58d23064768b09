using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.XMLClasses
{
    /// <summary>
    /// Ordered records of one kind (T derives from clsBase), keyed in colObjects by their ID as
    /// text. Indexes start at 1. A record added with an ID of 0 or less gets the next free ID; a
    /// record whose ID is already held is refused.
    /// </summary>
    public class clsGenericBase<T> : IEnumerable
    {
        public LibLorbeto.clsCollection<T> colObjects = new LibLorbeto.clsCollection<T>();

        private static clsBase Rec(T Item) { return (clsBase)(object)Item; }

        private int NextID()
        {
            int max = 0;
            foreach (T o in colObjects) max = Math.Max(max, Rec(o).ID);
            return max + 1;
        }

        /// <summary>Gives the record an ID if it has none; false if its ID is already held.</summary>
        private bool Prepare(T Item)
        {
            clsBase r = Rec(Item);
            if (r.ID <= 0) r.ID = NextID();
            return !colObjects.ContainsID(r.ID);
        }

        public virtual bool Added(T Item)
        {
            return Prepare(Item) && colObjects.Add(Item, Rec(Item).ID.ToString());
        }
        public virtual bool Inserted(T Item, int BeforeIndex)
        {
            return Prepare(Item) && colObjects.Add(Item, Rec(Item).ID.ToString(), BeforeIndex);
        }
        public virtual bool InsertedAfter(T Item, int AfterIndex)
        {
            return Prepare(Item) && colObjects.Add(Item, Rec(Item).ID.ToString(), null, AfterIndex);
        }

        /// <summary>Puts the records in the given order and numbers their SortOrder from 1.</summary>
        private void Reorder(List<T> Items)
        {
            colObjects.Clear();
            int i = 1;
            foreach (T o in Items)
            {
                Rec(o).SortOrder = i++;
                colObjects.Add(o, Rec(o).ID.ToString());
            }
        }
        /// <summary>Sorts by title, ignoring case; equal titles keep their order.</summary>
        public virtual void AlphaSort()
        {
            Reorder(colObjects.OrderBy(o => Rec(o).Title, StringComparer.CurrentCultureIgnoreCase).ToList());
        }
        /// <summary>Unknown IDs give a new blank record with ID 0 that is not in the collection.</summary>
        public virtual T ByID(int ID)
        {
            if (colObjects.ContainsID(ID)) return colObjects.ByID(ID);
            return Activator.CreateInstance<T>();
        }
        public virtual T ByIndex(int Index) { return colObjects[Index]; }
        /// <summary>
        /// Moves record ID to the place TargetID holds in SortOrder order (ties keep collection
        /// order); the records between shift by one, and all are renumbered from 1.
        /// </summary>
        public virtual void ChangeSortOrder(int ID, int TargetID)
        {
            if (!colObjects.ContainsID(ID) || !colObjects.ContainsID(TargetID) || ID == TargetID) return;
            List<T> order = colObjects.OrderBy(o => Rec(o).SortOrder).ToList();
            T moved = colObjects.ByID(ID);
            int target = order.IndexOf(colObjects.ByID(TargetID));
            order.Remove(moved);
            order.Insert(target, moved);
            Reorder(order);
        }
        public virtual void Clear() { colObjects.Clear(); }
        public virtual bool Contains(int ID) { return colObjects.ContainsID(ID); }
        public virtual int Count { get { return colObjects.Count(); } }
        public virtual int FirstIndex { get { return colObjects.FirstIndex; } }
        public virtual int LastIndex { get { return colObjects.LastIndex; } }
        public virtual int IDFromIndex(int Index) { return Rec(colObjects[Index]).ID; }
        /// <summary>The 1-based position of the record, or -1 when the ID is not held.</summary>
        public virtual int IndexFromID(int ID)
        {
            for (int i = colObjects.FirstIndex; i <= colObjects.LastIndex; i++)
            {
                if (Rec(colObjects[i]).ID == ID) return i;
            }
            return -1;
        }
        public virtual bool IDUsed(int ID) { return colObjects.ContainsID(ID); }
        public virtual void RemoveByID(int ID)
        {
            if (colObjects.ContainsID(ID)) colObjects.Remove(ID.ToString());
        }
        public virtual void RemoveByIndex(int Index) { colObjects.Remove(Index); }
        public virtual IEnumerator GetEnumerator() { return colObjects.GetEnumerator(); }
    }
}
