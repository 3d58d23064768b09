using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.XMLKey
{
    public class clsBaseKeyDB<T> : IEnumerable where T : clsBaseKey, new()
    {
        public clsBaseKeyDB(string RecordName) { }
        public LibLorbeto.clsCollection<T> colData = new LibLorbeto.clsCollection<T>();
        [IndexerName("DefaultItem")]
        public virtual T this[string Key] { get { throw new NotImplementedException(); } }
        public virtual bool Add(T Item, string Key) { throw new NotImplementedException(); }
        public virtual bool Added(T Item) { throw new NotImplementedException(); }
        public virtual T ByIndex(int Index) { throw new NotImplementedException(); }
        public virtual T ByKey(string Key) { throw new NotImplementedException(); }
        public virtual T Item(string Key) { throw new NotImplementedException(); }
        public virtual bool Contains(string Key) { throw new NotImplementedException(); }
        public virtual bool Remove(string Key) { throw new NotImplementedException(); }
        public virtual void RemoveByID(int ID) { throw new NotImplementedException(); }
        public virtual bool CreateFromXML(string XML, string ObjectName = "", bool Option = false) { throw new NotImplementedException(); }
        public virtual string DataAsXML() { throw new NotImplementedException(); }
        public virtual bool WriteXML(System.Text.StringBuilder Builder) { throw new NotImplementedException(); }
        public virtual void Load(string Filename) { throw new NotImplementedException(); }
        public virtual void Save(string Filename) { throw new NotImplementedException(); }
        public virtual int FirstIndex { get { throw new NotImplementedException(); } }
        public virtual int LastIndex { get { throw new NotImplementedException(); } }
        public virtual string OpenTag { get { throw new NotImplementedException(); } }
        public virtual string CloseTag { get { throw new NotImplementedException(); } }
        public virtual IEnumerator GetEnumerator() { throw new NotImplementedException(); }
    }
}
