using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.XMLClasses
{
    public class clsGenericBase<T> : IEnumerable
    {
        public LibLorbeto.clsCollection<T> colObjects = new LibLorbeto.clsCollection<T>();
        public virtual bool Added(T Item) { throw new NotImplementedException(); }
        public virtual bool Inserted(T Item, int BeforeIndex) { throw new NotImplementedException(); }
        public virtual bool InsertedAfter(T Item, int AfterIndex) { throw new NotImplementedException(); }
        public virtual void AlphaSort() { throw new NotImplementedException(); }
        public virtual T ByID(int ID) { throw new NotImplementedException(); }
        public virtual T ByIndex(int Index) { throw new NotImplementedException(); }
        public virtual void ChangeSortOrder(int ID, int TargetID) { throw new NotImplementedException(); }
        public virtual void Clear() { throw new NotImplementedException(); }
        public virtual bool Contains(int ID) { throw new NotImplementedException(); }
        public virtual int Count { get { throw new NotImplementedException(); } }
        public virtual int FirstIndex { get { throw new NotImplementedException(); } }
        public virtual int LastIndex { get { throw new NotImplementedException(); } }
        public virtual int IDFromIndex(int Index) { throw new NotImplementedException(); }
        public virtual int IndexFromID(int ID) { throw new NotImplementedException(); }
        public virtual bool IDUsed(int ID) { throw new NotImplementedException(); }
        public virtual void RemoveByID(int ID) { throw new NotImplementedException(); }
        public virtual void RemoveByIndex(int Index) { throw new NotImplementedException(); }
        public virtual IEnumerator GetEnumerator() { throw new NotImplementedException(); }
    }
}
