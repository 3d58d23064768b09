using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsCollectionZB<T> : IEnumerable
    {
        protected System.Collections.ObjectModel.KeyedCollection<string, clsCollection<T>.clsItem> cCol = new ZBCol();

        private class ZBCol : System.Collections.ObjectModel.KeyedCollection<string, clsCollection<T>.clsItem>
        {
            protected override string GetKeyForItem(clsCollection<T>.clsItem item) { return item.Key; }
        }
        public virtual bool Add(T Item, string Key = null, object Before = null, object After = null) { throw new NotImplementedException(); }
        public virtual int Count { get { throw new NotImplementedException(); } }
        public virtual void Clear() { throw new NotImplementedException(); }
        [IndexerName("ByIndex")]
        public virtual T this[int Index] { get { throw new NotImplementedException(); } }
        public virtual T Item(int Index) { throw new NotImplementedException(); }
        public virtual T Item(string Key) { throw new NotImplementedException(); }
        public virtual T ByKey(string Key) { throw new NotImplementedException(); }
        public virtual T ByID(int ID) { throw new NotImplementedException(); }
        public virtual bool Contains(string Key) { throw new NotImplementedException(); }
        public virtual bool ContainsKey(string Key) { throw new NotImplementedException(); }
        public virtual int FirstIndex { get { throw new NotImplementedException(); } }
        public virtual int LastIndex { get { throw new NotImplementedException(); } }
        public virtual int IndexOfKey(string Key) { throw new NotImplementedException(); }
        public virtual void Remove(int Index) { throw new NotImplementedException(); }
        public virtual void Remove(string Key) { throw new NotImplementedException(); }
        public virtual IEnumerator GetEnumerator() { throw new NotImplementedException(); }
    }
}
