using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;

namespace LibLorbeto.XMLKey
{
    /// <summary>
    /// Records kept by Key in insertion order (indexes start at 1), written between the tags
    /// RecordName gives, e.g. "PROJECTVARS" gives &lt;PROJECTVARS&gt;. Each record also gets an ID
    /// unique in this list. An unknown key reads as Nothing.
    /// </summary>
    public class clsBaseKeyDB<T> : IEnumerable where T : clsBaseKey, new()
    {
        private readonly string mvarRecordName;

        public clsBaseKeyDB(string RecordName) { mvarRecordName = RecordName; }
        public LibLorbeto.clsCollection<T> colData = new LibLorbeto.clsCollection<T>();
        [IndexerName("DefaultItem")]
        public virtual T this[string Key] { get { return ByKey(Key); } }

        /// <summary>
        /// A non-empty Key becomes the record's Key; otherwise the record's own Key is used, or its
        /// ID when that is empty too. A record without an ID, or with one already held, gets the
        /// next free ID. False when the key is already held.
        /// </summary>
        public virtual bool Add(T Item, string Key)
        {
            int max = 0;
            bool used = false;
            foreach (T o in colData)
            {
                max = Math.Max(max, o.ID);
                used |= o.ID == Item.ID;
            }
            if (Item.ID <= 0 || used) Item.ID = max + 1;
            if (!string.IsNullOrEmpty(Key)) Item.Key = Key;
            if (Item.Key.Length == 0) Item.Key = Item.ID.ToString();
            if (colData.ContainsKey(Item.Key)) return false;
            return colData.Add(Item, Item.Key);
        }
        public virtual bool Added(T Item) { return Add(Item, ""); }
        public virtual T ByIndex(int Index) { return colData[Index]; }
        public virtual T ByKey(string Key) { return Contains(Key) ? colData.ByKey(Key) : null; }
        public virtual T Item(string Key) { return ByKey(Key); }
        public virtual bool Contains(string Key) { return colData.ContainsKey(Key); }
        public virtual bool Remove(string Key)
        {
            if (!Contains(Key)) return false;
            colData.Remove(Key);
            return true;
        }
        public virtual void RemoveByID(int ID)
        {
            foreach (T o in colData)
            {
                if (o.ID == ID) colData.Remove(o.Key);
            }
        }
        public virtual void Clear() { colData.Clear(); }

        /// <summary>
        /// Replaces the list with the records found between this list's tags in XML (the whole XML
        /// when they are missing). ObjectName names the record tag; empty means the tag T writes.
        /// A record whose key is already held is left out.
        /// </summary>
        public virtual bool CreateFromXML(string XML, string ObjectName = "", bool Option = false)
        {
            var cXML = Globals.modGlobals.cXML;
            Clear();
            if (string.IsNullOrEmpty(ObjectName)) ObjectName = new T().ObjectName;
            string block = cXML.ExtractWithTags(XML, OpenTag, CloseTag);
            if (block.Length == 0) block = XML ?? "";
            foreach (string piece in cXML.ExtractXMLArray(block, "</" + ObjectName + ">"))
            {
                if (piece.IndexOf("<" + ObjectName + ">", StringComparison.OrdinalIgnoreCase) < 0) continue;
                T o = new T();
                o.CreateFromXML(piece);
                Add(o, "");
            }
            return true;
        }
        public virtual string DataAsXML()
        {
            var sb = new StringBuilder();
            WriteXML(sb);
            return sb.ToString();
        }
        public virtual bool WriteXML(System.Text.StringBuilder Builder)
        {
            try
            {
                Builder.AppendLine("\t" + OpenTag);
                foreach (T o in colData) Builder.AppendLine(o.DataAsXML());
                Builder.AppendLine("\t" + CloseTag);
                return true;
            }
            catch (Exception ex)
            {
                Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod());
                return false;
            }
        }
        /// <summary>A missing file leaves the list empty.</summary>
        public virtual void Load(string Filename)
        {
            if (File.Exists(Filename)) CreateFromXML(File.ReadAllText(Filename));
            else Clear();
        }
        public virtual void Save(string Filename)
        {
            File.WriteAllText(Filename, DataAsXML(), Encoding.Unicode);
        }
        public virtual int FirstIndex { get { return colData.FirstIndex; } }
        public virtual int LastIndex { get { return colData.LastIndex; } }
        public virtual string OpenTag { get { return "<" + mvarRecordName + ">"; } }
        public virtual string CloseTag { get { return "</" + mvarRecordName + ">"; } }
        public virtual IEnumerator GetEnumerator() { return colData.GetEnumerator(); }
    }
}
