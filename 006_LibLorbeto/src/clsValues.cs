using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Xml;
using System.Xml.Linq;

namespace LibLorbeto
{
    /// <summary>
    /// Named string values of a record, stored in its XML as an A_VALS block with one element per
    /// value: &lt;A_VALS&gt;&lt;Name&gt;value&lt;/Name&gt;...&lt;/A_VALS&gt;.
    /// </summary>
    public class clsValues
    {
        private const string BlockName = "A_VALS";
        private readonly Dictionary<string, string> mValues = new Dictionary<string, string>(StringComparer.Ordinal);

        public clsValues()
        {
            Value = new NamedValues<string>(
                (Name, Default) => { string v; return mValues.TryGetValue(Name, out v) ? v : (Default ?? ""); },
                (Name, NewValue) => mValues[Name] = NewValue ?? "");
        }

        /// <summary>VB: Value(Name) reads ("" when unset) and writes a value.</summary>
        public NamedValues<string> Value { get; }

        /// <summary>
        /// Reads the values from an A_VALS block (with or without its own tags). ClearFirst drops
        /// the values held before. False when the XML cannot be read.
        /// </summary>
        public bool CreateFromXML(string XML, bool ClearFirst)
        {
            if (ClearFirst) mValues.Clear();
            if (string.IsNullOrWhiteSpace(XML)) return true;
            try
            {
                var root = XElement.Parse("<root>" + XML + "</root>");
                var block = root.Element(BlockName) ?? root;
                foreach (var e in block.Elements()) mValues[XmlConvert.DecodeName(e.Name.LocalName)] = e.Value;
                return true;
            }
            catch (XmlException)
            {
                return false;
            }
        }

        public string DataAsXML()
        {
            var block = new XElement(BlockName, mValues.Select(x => new XElement(XmlConvert.EncodeLocalName(x.Key), x.Value)));
            return block.ToString(SaveOptions.DisableFormatting);
        }
    }
}
