using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.XMLKey
{
    public class clsBaseKey
    {
        public clsBaseKey(string RecordName) { }
        public LibLorbeto.XMLClasses.clsFields cFields = new LibLorbeto.XMLClasses.clsFields();
        public LibLorbeto.clsValues cValues = new LibLorbeto.clsValues();
        public virtual LibLorbeto.NamedValues<string> Fields { get { throw new NotImplementedException(); } }
        public virtual LibLorbeto.NamedValues<bool> Bools { get { throw new NotImplementedException(); } }
        public virtual string Key { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public virtual string Name { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public virtual int ID { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public virtual int ID_Compat { get { throw new NotImplementedException(); } }
        public virtual string Title { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public virtual string DescText { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public virtual string AKA { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public virtual string ImageFile { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public virtual string Tags { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public virtual string OpenTag { get { throw new NotImplementedException(); } }
        public virtual string CloseTag { get { throw new NotImplementedException(); } }
        public virtual string ObjectName { get { throw new NotImplementedException(); } }
        public virtual string BaseDataAsXML() { throw new NotImplementedException(); }
        public virtual string DataAsXML() { throw new NotImplementedException(); }
        public virtual bool CreateFromXML(string XMLData) { throw new NotImplementedException(); }
    }
}
