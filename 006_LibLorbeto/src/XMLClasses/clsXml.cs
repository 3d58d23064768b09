using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.XMLClasses
{
    public class clsXml
    {
        public string Enclose(object Value, string OpenTagOrName, string CloseTag = "") { throw new NotImplementedException(); }
        public string EncloseBase64(string Value, string Tag, bool Option) { throw new NotImplementedException(); }
        public string EncloseBool(bool Value, string OpenTagOrName, string CloseTag = "") { throw new NotImplementedException(); }
        public string EncloseCData(string Value, string OpenTagOrName, string CloseTag = "") { throw new NotImplementedException(); }
        public string EncloseDate(DateTime Value, string OpenTagOrName, string CloseTag = "") { throw new NotImplementedException(); }
        public string EncloseInt(int Value, string OpenTagOrName, string CloseTag = "") { throw new NotImplementedException(); }
        public string EncloseString(string Value, string Tag) { throw new NotImplementedException(); }
        public string EncloseTime(DateTime Value, string Tag) { throw new NotImplementedException(); }
        public string Extract(string XML, string Tag) { throw new NotImplementedException(); }
        public void ExtractAllBetween(string Text, string StartTag, string EndTag, LibLorbeto.clsCollection<string> Results) { throw new NotImplementedException(); }
        public byte[] ExtractBase64(string XML, string OpenTag, string CloseTag) { throw new NotImplementedException(); }
        public string ExtractBetweenTags(string Text, string StartTag, string EndTag) { throw new NotImplementedException(); }
        public bool ExtractBool(string XML, string OpenTagOrName, string CloseTag = "") { throw new NotImplementedException(); }
        public string ExtractCData(string XML, string OpenTagOrName, string CloseTag = "") { throw new NotImplementedException(); }
        public DateTime ExtractDate(string XML, string OpenTagOrName, string CloseTag = "") { throw new NotImplementedException(); }
        public string ExtractDirectChildBlock(string XML, string ParentTag, string ChildTag) { throw new NotImplementedException(); }
        public string ExtractFromTags(string Text, string StartTag, string EndTag, bool Option) { throw new NotImplementedException(); }
        public int ExtractInt(string XML, string OpenTagOrName, string CloseTag = "") { throw new NotImplementedException(); }
        public string ExtractString(string XML, string OpenTagOrName, string CloseTag = "") { throw new NotImplementedException(); }
        public DateTime ExtractTime(string XML, string OpenTag, string CloseTag) { throw new NotImplementedException(); }
        public string ExtractWithTags(string XML, string OpenTag, string CloseTag) { throw new NotImplementedException(); }
        public bool ExtractXMLArray(string XML, string OpenTag, string CloseTag, string ItemCloseTag, ref string[] Items) { throw new NotImplementedException(); }
        public string[] ExtractXMLArray(string XML, string Separator) { throw new NotImplementedException(); }
        public bool ExtractXMLArray(string XML, string Separator, ref string[] Items) { throw new NotImplementedException(); }
        public string StripBetweenTagsF(string Text, string StartTag, string EndTag) { throw new NotImplementedException(); }
        public string XMLHeaderUTF { get { throw new NotImplementedException(); } }
        public string XMLHeaderV5 { get { throw new NotImplementedException(); } }
        public string XMLHeaderV6 { get { throw new NotImplementedException(); } }
    }
}
