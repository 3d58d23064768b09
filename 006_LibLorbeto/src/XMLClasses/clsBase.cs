using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.XMLClasses
{
    public class clsBase
    {
        public delegate void SavedEventHandler(int ID);
        public event SavedEventHandler Saved;
        public delegate void ChangedEventHandler(int ID);
        public event ChangedEventHandler Changed;
        public clsFields cFields = new clsFields();
        public virtual int ID { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public virtual string Title { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public virtual string Name { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public virtual string DescText { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public virtual string Notes { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public virtual string Tags { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public virtual int SortOrder { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public virtual bool Unused { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public virtual string ImageFile { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public virtual bool Invisible { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public string AKA;
        public virtual string[] AKAArray { get { throw new NotImplementedException(); } }
        public virtual bool PassesTagFilter(string Tags) { throw new NotImplementedException(); }
        public virtual void Save() { throw new NotImplementedException(); }
        public virtual void TriggerSaveEvent() { throw new NotImplementedException(); }
        public virtual void TriggerChangedEvent() { throw new NotImplementedException(); }
        public virtual void BaseClear() { throw new NotImplementedException(); }
        public virtual bool BaseCreateFromXML(string XMLData) { throw new NotImplementedException(); }
        public virtual string BaseDataAsXML() { throw new NotImplementedException(); }
        public virtual List<string> AllKnownNames { get { throw new NotImplementedException(); } }
    }
}
