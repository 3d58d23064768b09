using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;

namespace LibLorbeto.XMLKey
{
    /// <summary>
    /// A record found by its Key (presets, variables, recipes, global records). RecordName gives
    /// its tags, e.g. "PROJECTVAR" gives &lt;PROJECTVAR&gt;. Key, Name and ID are written as tags;
    /// Title, DescText, AKA, ImageFile and Tags are kept in cFields, so the derived records can use
    /// those tag names for their own data.
    /// </summary>
    public class clsBaseKey
    {
        private readonly string mvarRecordName;
        private string mvarKey = "";
        private string mvarName = "";
        private int mvarID;

        public clsBaseKey(string RecordName) { mvarRecordName = RecordName; }
        public LibLorbeto.XMLClasses.clsFields cFields = new LibLorbeto.XMLClasses.clsFields();
        public LibLorbeto.clsValues cValues = new LibLorbeto.clsValues();
        public virtual LibLorbeto.NamedValues<string> Fields { get { return cFields.Str; } }
        public virtual LibLorbeto.NamedValues<bool> Bools { get { return cFields.Bool; } }
        public virtual string Key { get { return mvarKey; } set { mvarKey = value ?? ""; } }
        public virtual string Name { get { return mvarName; } set { mvarName = value ?? ""; } }
        public virtual int ID { get { return mvarID; } set { mvarID = value; } }
        /// <summary>The ID as older files used it for the key.</summary>
        public virtual int ID_Compat { get { return mvarID; } }
        public virtual string Title { get { return cFields.Str["Title"]; } set { cFields.Str["Title"] = value; } }
        public virtual string DescText { get { return cFields.Str["DescText"]; } set { cFields.Str["DescText"] = value; } }
        public virtual string AKA { get { return cFields.Str["AKA"]; } set { cFields.Str["AKA"] = value; } }
        public virtual string ImageFile { get { return cFields.Str["ImageFile"]; } set { cFields.Str["ImageFile"] = value; } }
        public virtual string Tags { get { return cFields.Str["Tags"]; } set { cFields.Str["Tags"] = value; } }
        public virtual string OpenTag { get { return "<" + mvarRecordName + ">"; } }
        public virtual string CloseTag { get { return "</" + mvarRecordName + ">"; } }
        public virtual string ObjectName { get { return mvarRecordName; } }

        /// <summary>The record's content without its own tags, each line ending with a line break.</summary>
        public virtual string BaseDataAsXML()
        {
            var cXML = Globals.modGlobals.cXML;
            var sb = new StringBuilder();
            sb.AppendLine("\t\t" + cXML.EncloseCData(mvarKey, "Key"));
            sb.AppendLine("\t\t" + cXML.EncloseCData(mvarName, "Name"));
            sb.AppendLine("\t\t" + cXML.EncloseInt(mvarID, "ID"));
            sb.AppendLine(cFields.DataAsXML());
            sb.AppendLine(cValues.DataAsXML());
            return sb.ToString();
        }
        public virtual string DataAsXML()
        {
            return "\t" + OpenTag + "\r\n" + BaseDataAsXML() + "\t" + CloseTag;
        }
        /// <summary>Replaces everything with what the XML holds; a missing value takes its default.</summary>
        public virtual bool CreateFromXML(string XMLData)
        {
            var cXML = Globals.modGlobals.cXML;
            mvarKey = cXML.ExtractCData(XMLData, "Key");
            mvarName = cXML.ExtractCData(XMLData, "Name");
            mvarID = cXML.ExtractInt(XMLData, "ID");
            cFields.CreateFromXML(XMLData, true);
            cValues.CreateFromXML(XMLData, true);
            return true;
        }
    }
}
