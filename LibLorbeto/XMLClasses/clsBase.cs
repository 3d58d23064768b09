using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;

namespace LibLorbeto.XMLClasses
{
    /// <summary>
    /// Fields every project record shares (chapter, scene, character, location, item, note), with
    /// their XML. Name is the same as Title. AKA holds the other names separated by ";".
    /// </summary>
    public class clsBase
    {
        public delegate void SavedEventHandler(int ID);
        public event SavedEventHandler Saved;
        public delegate void ChangedEventHandler(int ID);
        public event ChangedEventHandler Changed;
        public clsFields cFields = new clsFields();

        private int mvarID;
        private string mvarTitle = "";
        private string mvarDesc = "";
        private string mvarNotes = "";
        private string mvarTags = "";
        private int mvarSortOrder;
        private bool mvarUnused;
        private string mvarImageFile = "";
        private bool mvarInvisible;

        public virtual int ID { get { return mvarID; } set { mvarID = value; } }
        public virtual string Title { get { return mvarTitle; } set { mvarTitle = value ?? ""; } }
        public virtual string Name { get { return Title; } set { Title = value; } }
        public virtual string DescText { get { return mvarDesc; } set { mvarDesc = value ?? ""; } }
        public virtual string Notes { get { return mvarNotes; } set { mvarNotes = value ?? ""; } }
        public virtual string Tags { get { return mvarTags; } set { mvarTags = value ?? ""; } }
        public virtual int SortOrder { get { return mvarSortOrder; } set { mvarSortOrder = value; } }
        public virtual bool Unused { get { return mvarUnused; } set { mvarUnused = value; } }
        public virtual string ImageFile { get { return mvarImageFile; } set { mvarImageFile = value ?? ""; } }
        public virtual bool Invisible { get { return mvarInvisible; } set { mvarInvisible = value; } }
        public string AKA = "";

        /// <summary>Each ";"-separated name, trimmed; empty entries are kept.</summary>
        public virtual string[] AKAArray
        {
            get
            {
                string[] names = (AKA ?? "").Split(';');
                for (int i = 0; i < names.Length; i++) names[i] = names[i].Trim();
                return names;
            }
        }

        private static string[] SplitTags(string Tags, params char[] Separators)
        {
            return (Tags ?? "").Split(Separators, StringSplitOptions.RemoveEmptyEntries);
        }

        /// <summary>
        /// True when the filter is empty or when any of its tags (separated by spaces, ";" or ",")
        /// is one of this record's ";"- or ","-separated tags, ignoring case.
        /// </summary>
        public virtual bool PassesTagFilter(string Tags)
        {
            string[] wanted = SplitTags(Tags, ' ', ';', ',');
            if (wanted.Length == 0) return true;
            foreach (string mine in SplitTags(mvarTags, ';', ','))
            {
                foreach (string w in wanted)
                {
                    if (string.Equals(mine.Trim(), w.Trim(), StringComparison.OrdinalIgnoreCase)) return true;
                }
            }
            return false;
        }

        public virtual void Save() { TriggerSaveEvent(); }
        public virtual void TriggerSaveEvent() { Saved?.Invoke(ID); }
        public virtual void TriggerChangedEvent() { Changed?.Invoke(ID); }

        /// <summary>Resets every shared field and the named fields; the ID is kept.</summary>
        public virtual void BaseClear()
        {
            mvarTitle = "";
            mvarDesc = "";
            mvarNotes = "";
            mvarTags = "";
            mvarSortOrder = 0;
            mvarUnused = false;
            mvarImageFile = "";
            mvarInvisible = false;
            AKA = "";
            cFields.Clear();
        }

        /// <summary>Reads the shared fields from a record's XML; a missing one takes its default. False for no XML.</summary>
        public virtual bool BaseCreateFromXML(string XMLData)
        {
            if (string.IsNullOrEmpty(XMLData)) return false;
            var cXML = Globals.modGlobals.cXML;
            mvarID = cXML.ExtractInt(XMLData, "ID");
            mvarTitle = cXML.ExtractCData(XMLData, "Title");
            mvarDesc = cXML.ExtractCData(XMLData, "Desc");
            AKA = cXML.ExtractCData(XMLData, "AKA");
            mvarTags = cXML.ExtractCData(XMLData, "Tags");
            mvarNotes = cXML.ExtractCData(XMLData, "Notes");
            mvarImageFile = cXML.ExtractCData(XMLData, "ImageFile");
            mvarSortOrder = cXML.ExtractInt(XMLData, "SortOrder");
            mvarUnused = cXML.ExtractBool(XMLData, "Unused");
            mvarInvisible = cXML.ExtractBool(XMLData, "Invisible");
            cFields.CreateFromXML(XMLData, true);
            return true;
        }

        /// <summary>One line per shared field, indented by two tabs, each line ending with a line break.</summary>
        public virtual string BaseDataAsXML()
        {
            var cXML = Globals.modGlobals.cXML;
            var sb = new StringBuilder();
            sb.AppendLine("\t\t" + cXML.EncloseInt(mvarID, "ID"));
            sb.AppendLine("\t\t" + cXML.EncloseCData(mvarTitle, "Title"));
            sb.AppendLine("\t\t" + cXML.EncloseCData(mvarDesc, "Desc"));
            sb.AppendLine("\t\t" + cXML.EncloseCData(AKA, "AKA"));
            sb.AppendLine("\t\t" + cXML.EncloseCData(mvarTags, "Tags"));
            sb.AppendLine("\t\t" + cXML.EncloseCData(mvarNotes, "Notes"));
            sb.AppendLine("\t\t" + cXML.EncloseCData(mvarImageFile, "ImageFile"));
            sb.AppendLine("\t\t" + cXML.EncloseInt(mvarSortOrder, "SortOrder"));
            sb.AppendLine("\t\t" + cXML.EncloseBool(mvarUnused, "Unused"));
            sb.AppendLine("\t\t" + cXML.EncloseBool(mvarInvisible, "Invisible"));
            sb.AppendLine(cFields.DataAsXML());
            return sb.ToString();
        }

        /// <summary>The title, then each non-empty other name.</summary>
        public virtual List<string> AllKnownNames
        {
            get
            {
                var names = new List<string> { Title };
                foreach (string aka in AKAArray)
                {
                    if (aka.Length > 0) names.Add(aka);
                }
                return names;
            }
        }
    }
}
