using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    /// <summary>
    /// A keyed collection whose positions start at 0 (clsCollection's start at 1). An empty or
    /// missing key stores the item without a key. Before and After name a position, a key or an
    /// item already in the collection.
    /// </summary>
    public class clsCollectionZB<T> : IEnumerable
    {
        protected System.Collections.ObjectModel.KeyedCollection<string, clsCollection<T>.clsItem> cCol = new ZBCol();

        private class ZBCol : System.Collections.ObjectModel.KeyedCollection<string, clsCollection<T>.clsItem>
        {
            protected override string GetKeyForItem(clsCollection<T>.clsItem item) { return item.Key; }
        }

        /// <summary>Returns False (and adds nothing) when the key is already present or Before/After is not found.</summary>
        public virtual bool Add(T Item, string Key = null, object Before = null, object After = null)
        {
            clsCollection<T>.clsItem oMember = new clsCollection<T>.clsItem();
            oMember.Item = Item;
            oMember.Key = string.IsNullOrEmpty(Key) ? null : Key;
            try
            {
                if (Before != null)
                {
                    int i = PositionOf(Before);
                    if (i < 0) return false;
                    cCol.Insert(i, oMember);
                }
                else if (After != null)
                {
                    int i = PositionOf(After);
                    if (i < 0) return false;
                    cCol.Insert(i + 1, oMember);
                }
                else
                {
                    cCol.Add(oMember);
                }
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>The position a Before/After argument names, or -1.</summary>
        private int PositionOf(object Where)
        {
            if (Where is int) return (int)Where;
            string Key = Where as string;
            if (Key != null && ContainsKey(Key)) return IndexOfKey(Key);
            for (int i = 0; i < cCol.Count; i++)
            {
                if (object.Equals(cCol[i].Item, Where)) return i;
            }
            return -1;
        }

        public virtual int Count { get { return cCol.Count; } }

        public virtual void Clear() { cCol.Clear(); }

        [IndexerName("ByIndex")]
        public virtual T this[int Index] { get { return Item(Index); } }

        public virtual T Item(int Index)
        {
            try
            {
                return cCol[Index].Item;
            }
            catch (Exception ex)
            {
                throw new Exception("Index '" + Index + "' out of bounds", ex);
            }
        }

        public virtual T Item(string Key) { return ByKey(Key); }

        public virtual T ByKey(string Key)
        {
            try
            {
                return cCol[Key].Item;
            }
            catch (Exception ex)
            {
                throw new Exception("Key '" + Key + "' not present", ex);
            }
        }

        /// <summary>Looks up the string form of ID as a key.</summary>
        public virtual T ByID(int ID) { return ByKey(ID.ToString()); }

        public virtual bool Contains(string Key) { return ContainsKey(Key); }

        public virtual bool ContainsKey(string Key) { return Key != null && cCol.Contains(Key); }

        /// <summary>Always 0: positions are zero-based.</summary>
        public virtual int FirstIndex { get { return 0; } }

        /// <summary>Count - 1 (-1 when empty).</summary>
        public virtual int LastIndex { get { return cCol.Count - 1; } }

        /// <summary>The position of the item with that key, or -1.</summary>
        public virtual int IndexOfKey(string Key)
        {
            if (!ContainsKey(Key)) return -1;
            return cCol.IndexOf(cCol[Key]);
        }

        public virtual void Remove(int Index)
        {
            try
            {
                cCol.RemoveAt(Index);
            }
            catch (Exception ex)
            {
                throw new Exception("Index '" + Index + "' out of bounds", ex);
            }
        }

        public virtual void Remove(string Key)
        {
            if (!ContainsKey(Key)) throw new Exception("Key '" + Key + "' not present");
            cCol.Remove(Key);
        }

        /// <summary>Enumerates a copy, so the loop may change the collection.</summary>
        public virtual IEnumerator GetEnumerator()
        {
            List<T> Items = new List<T>();
            foreach (clsCollection<T>.clsItem CI in cCol)
            {
                Items.Add(CI.Item);
            }
            return Items.GetEnumerator();
        }
    }
}
