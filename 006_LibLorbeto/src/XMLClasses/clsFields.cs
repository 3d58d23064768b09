using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.XMLClasses
{
    public class clsFields
    {
        public LibLorbeto.NamedValues<string> Str { get { throw new NotImplementedException(); } }
        public LibLorbeto.NamedValues<bool> Bool { get { throw new NotImplementedException(); } }
        public LibLorbeto.NamedValues<int> Int { get { throw new NotImplementedException(); } }
        public LibLorbeto.NamedValues<string> Field { get { throw new NotImplementedException(); } }
        public LibLorbeto.NamedValues<LibLorbeto.clsCollection<string>> Collection { get { throw new NotImplementedException(); } }
        public void AddToCollection(string CollectionName, string Value, string Key = "") { throw new NotImplementedException(); }
        public void RemoveFromCollection(string CollectionName, string Value) { throw new NotImplementedException(); }
        public void EraseAllFromCollection(string CollectionName) { throw new NotImplementedException(); }
        public void Clear() { throw new NotImplementedException(); }
        public bool Contains(string Name) { throw new NotImplementedException(); }
        public void Remove(string Name) { throw new NotImplementedException(); }
        public bool CreateFromXML(string XML, bool Option) { throw new NotImplementedException(); }
        public string DataAsXML() { throw new NotImplementedException(); }
    }
}
