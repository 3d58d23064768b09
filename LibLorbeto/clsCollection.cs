/*
 * A generic list that wraps each item with an optional string key in a KeyedCollection and exposes
 * it with 1-based positions. Add appends an item, or inserts it before or after an integer
 * position. Lookups work by position, by key, or by an integer ID, which is simply looked up as
 * its decimal string key. The getters and Remove rewrap failures as a plain Exception with a
 * message, while KeyFromID and KeyFromIndex return "" instead. Enumeration walks a fresh snapshot
 * of the items.
 */
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsCollection<T> : IEnumerable<T>
    {
        public clsCollection()
        {
            cCol = new clsCol();
        }

        /// <summary>
        /// Items whose key is null are kept in order but never enter the key lookup, so they can be
        /// reached only by position or enumeration. A duplicate non-null key makes Add throw inside
        /// cCol.
        /// </summary>
        private class clsCol : KeyedCollection<string, clsItem>
        {
            public clsCol()
            {
            }

            public string GetKey(clsItem Item)
            {
                return Item.Key;
            }

            protected override string GetKeyForItem(clsCollection<T>.clsItem item)
            {
                return item.Key;
            }
        }

        /// <summary>
        /// Holds one stored item with its key. Key stays null for items added without a key.
        /// </summary>
        public class clsItem
        {
            public string Key;
            public T Item;
        }

        private clsCol cCol;

        /// <summary>
        /// Before takes precedence: when it is non-null, After is ignored. Both must be boxed int
        /// values to act as positions; any other type appends and logs. Returns false on any
        /// failure, such as a duplicate key or a position out of range.
        /// </summary>
        public bool Add(T Item, string Key = null, object Before = null, object After = null)
        {
            var functionReturnValue = false;
            clsItem oMember = new clsItem();
            oMember.Item = Item;
            // An empty key counts as no key, so any number of items may be added with "".
            oMember.Key = string.IsNullOrEmpty(Key) ? null : Key;

            try
            {
                if (Before != null)
                {
                    if (Before is int)
                    {
                        if (cCol.Count == 0)
                        {
                            // On an empty collection the requested position is ignored and the
                            // item is simply appended.
                            cCol.Add(oMember);
                        }
                        else
                        {
                            // Before=n puts the item at 1-based position n. For A,B,C with
                            // Before=2, index 1 gives A,X,B,C. Before=0 gives index -1, which
                            // throws and makes Add return false.
                            cCol.Insert((Conversions.ToInteger(Before) - 1), oMember);
                        }

                        functionReturnValue = true;
                    }
                    else
                    {
                        cCol.Add(oMember);
                        Globals.modGlobals.cLog.AddAction("STUB in Add - cannot use an object here.");
                        functionReturnValue = true;
                    }
                    return functionReturnValue;
                }


                if (After != null)
                {
                    if (After is int)
                    {
                        if (cCol.Count == 0)
                        {
                            cCol.Add(oMember);
                        }
                        else
                        {
                            // After=n inserts at 0-based index n, right after 1-based item n. For
                            // A,B,C with After=2, the result is A,B,X,C. After=Count appends.
                            cCol.Insert(Conversions.ToInteger(After), oMember);
                        }

                        functionReturnValue = true;
                    }
                    else
                    {
                        cCol.Add(oMember);
                        Globals.modGlobals.cLog.AddAction("STUB in Add - cannot use an object here.");
                        functionReturnValue = true;
                    }
                    return functionReturnValue;
                }

                cCol.Add(oMember);
                functionReturnValue = true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                functionReturnValue = false;
                ProjectData.ClearProjectError();
            }

            return functionReturnValue;
        }

        public bool Contains(int Key)
        {
            // The integer is matched as a key string, so Contains(7) finds an item added with key
            // "7".
            return cCol.Contains(Conversions.ToString(Key));
        }
        public string KeyFromID(int ID)
        {
            string result;
            try
            {
                // When found, the returned key is the same decimal string, for example "7". When
                // absent, the lookup throws and the result becomes "".
                result = cCol[ID.ToString()].Key;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                result = "";
                ProjectData.ClearProjectError();
            }
            return result;
        }
        public string KeyFromIndex(int Index)
        {
            string result;
            try
            {
                // Index is 1-based. An item added without a key returns null here rather than "".
                result = cCol[Index - 1].Key;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                result = "";
                ProjectData.ClearProjectError();
            }
            return result;
        }


        public bool Contains(string Key)
        {
            // A null key makes KeyedCollection.Contains throw ArgumentNullException; ContainsKey
            // guards against that.
            return cCol.Contains(Key);
        }

        public int Count()
        {
            return cCol.Count;
        }

        public void Clear()
        {
            cCol.Clear();
        }

        /// <summary>
        /// IndexerName sets the name under which other .NET languages see this indexer. Positions
        /// run from 1 to Count.
        /// </summary>
        [IndexerName("ByIndex")]
        public T this[int Index]
        {
            get
            {
                try
                {
                    return cCol[Index - 1].Item;
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    throw new Exception("Index '" + Conversions.ToString(Index) + "' out of bounds", ex);
                }
            }
        }

        public T ByID(int ID)
        {
            try
            {
                // Finds the item whose key is ID's decimal string, not the item at position ID.
                return cCol[ID.ToString()].Item;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                throw new Exception("ID " + Conversions.ToString(ID) + " not present", ex);
            }
        }

        public T ByKey(string Key)
        {
            try
            {
                return cCol[Key].Item;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                throw new Exception("Key '" + Key + "' not present", ex);
            }
        }

        public T Item(int Index)
        {
            try
            {
                return cCol[Index - 1].Item;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                throw new Exception("Index '" + Conversions.ToString(Index) + "' out of bounds", ex);
            }
        }

        public T Item(string Key)
        {
            try
            {
                return cCol[Key].Item;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                throw new Exception("Key '" + Key + "' not present", ex);
            }
        }

        public void Remove(int Index)
        {
            try
            {
                // Items after the removed one shift down a position, so a loop that removes items
                // should run from the end.
                cCol.RemoveAt(Index - 1);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                throw new Exception("Index '" + Conversions.ToString(Index) + "' out of bounds", ex);
            }
        }

        public void Remove(string Key)
        {
            try
            {
                // KeyedCollection.Remove returns false for a key that is not present, so only a
                // null key reaches the catch below.
                cCol.Remove(Key);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                throw new Exception("Key '" + Key + "' not present", ex);
            }
        }

        public IEnumerator<T> GetEnumerator()
        {
            // Copies the items into a new Collection first, so removing or adding items during a
            // foreach does not disturb the loop.
            Collection<T> cReturn = new Collection<T>();

            foreach (var oMember in cCol)
            {
                cReturn.Add(oMember.Item);
            }

            return cReturn.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        /// <summary>Positions are 1-based, so the first position is always 1.</summary>
        public int FirstIndex
        {
            get { return 1; }
        }

        /// <summary>The last 1-based position, which equals Count (0 when empty).</summary>
        public int LastIndex
        {
            get { return cCol.Count; }
        }

        public bool ContainsKey(string Key)
        {
            // The null check returns false where Contains(string) would throw.
            return Key != null && cCol.Contains(Key);
        }

        /// <summary>Looks up the string form of ID as a key, as ByID does.</summary>
        public bool ContainsID(int ID)
        {
            return cCol.Contains(ID.ToString());
        }

        /// <summary>Adds the item only if no item has that key yet; returns false if the key was present.</summary>
        public bool AddUnique(T Item, string Key)
        {
            // A null or empty Key stores the item without a key, so ContainsKey never finds it and
            // AddUnique with such a key always adds a new item.
            if (ContainsKey(Key))
            {
                return false;
            }
            return Add(Item, Key);
        }
    }
}
