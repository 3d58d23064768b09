using System;
using System.Collections.Generic;
using System.Text;
using System.Text.RegularExpressions;
using LibLorbeto.XMLClasses;

namespace LibLorbeto
{
    /// <summary>
    /// Named text values of a record, kept in memory and written as one &lt;A_VALS&gt; block of
    /// &lt;V Name="..."&gt; entries. A name never set reads as "".
    /// </summary>
    public class clsValues
    {
        private readonly Dictionary<string, string> colValues = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        public NamedValues<string> Value
        {
            get
            {
                return new NamedValues<string>(
                    (Name, Default) => colValues.TryGetValue(Name, out string Found) ? Found : (Default ?? ""),
                    (Name, NewValue) => colValues[Name] = NewValue ?? "");
            }
        }

        /// <summary>Reads the first A_VALS block found in XML (a whole record or the block alone);
        /// ClearFirst drops the values held before.</summary>
        public bool CreateFromXML(string XML, bool ClearFirst)
        {
            if (ClearFirst) colValues.Clear();
            Match Block = Regex.Match(XML ?? "", "<A_VALS>(.*?)</A_VALS>", RegexOptions.Singleline);
            if (!Block.Success) return false;
            foreach (Match Entry in Regex.Matches(Block.Groups[1].Value, "<V Name=\"([^\"]*)\">(.*?)</V>", RegexOptions.Singleline))
                colValues[clsXml.Unescape(Entry.Groups[1].Value)] = clsXml.Unescape(Entry.Groups[2].Value);
            return true;
        }

        public string DataAsXML()
        {
            StringBuilder sb = new StringBuilder("<A_VALS>");
            foreach (KeyValuePair<string, string> Entry in colValues)
                sb.Append("<V Name=\"").Append(clsXml.Escape(Entry.Key)).Append("\">").Append(clsXml.Escape(Entry.Value)).Append("</V>");
            return sb.Append("</A_VALS>").ToString();
        }
    }
}
