/*
 * Stores a record's named values as text and its named string lists, and writes both to a Fields
 * XML block and reads them back. The typed accessors each return a fresh NamedValues wrapper over
 * the same GetText and SetText pair, so a value written through one accessor can be read through
 * another. DataAsXML writes fields in the order their names were first set, then each non-empty
 * list; CreateFromXML reads that layout back through the same escaping.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;
using System.Text.RegularExpressions;

namespace LibLorbeto.XMLClasses
{
    /// <summary>
    /// Named values of a record, kept as text whatever accessor wrote them, so Str, Field, Bool and
    /// Int read one store; a name never set reads as the default the caller gives ("" for text).
    /// Named string lists are kept apart. Both are written in one &lt;Fields&gt; block, each value as
    /// &lt;Field Name="..."&gt; and each list as &lt;Collection Name="..."&gt; of &lt;Item&gt;s, so no
    /// field name can clash with a record's own tags.
    /// </summary>
    public class clsFields
    {
        /// <summary>
        /// Names match without regard to case, so "Colour" and "COLOUR" share one value.
        /// </summary>
        private readonly Dictionary<string, string> mValues = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        private readonly Dictionary<string, LibLorbeto.clsCollection<string>> mCollections = new Dictionary<string, LibLorbeto.clsCollection<string>>(StringComparer.OrdinalIgnoreCase);
        /// <summary>
        /// Names in the order they were first set, keeping that first spelling; DataAsXML writes
        /// fields in this order.
        /// </summary>
        private readonly List<string> mOrder = new List<string>();

        /// <summary>
        /// A value never holds a "&lt;" because DataAsXML escapes it, so [^&lt;]* reaches the close
        /// tag.
        /// </summary>
        private static readonly Regex FieldRx = new Regex("<Field Name=\"([^\"]*)\">([^<]*)</Field>", RegexOptions.IgnoreCase);
        private static readonly Regex CollectionRx = new Regex("<Collection Name=\"([^\"]*)\">(.*?)</Collection>", RegexOptions.IgnoreCase | RegexOptions.Singleline);
        private static readonly Regex ItemRx = new Regex("<Item(?: Key=\"([^\"]*)\")?>([^<]*)</Item>", RegexOptions.IgnoreCase);

        private string GetText(string Name, string Default)
        {
            string v;
            return mValues.TryGetValue(Name, out v) ? v : Default;
        }
        private void SetText(string Name, string Value)
        {
            // A later set under another spelling finds the key here, so the name is not listed
            // twice.
            if (!mValues.ContainsKey(Name)) mOrder.Add(Name);
            mValues[Name] = Value ?? "";
        }

        public LibLorbeto.NamedValues<string> Str
        {
            get { return new LibLorbeto.NamedValues<string>((n, d) => GetText(n, d ?? ""), SetText); }
        }
        public LibLorbeto.NamedValues<bool> Bool
        {
            get
            {
                return new LibLorbeto.NamedValues<bool>((n, d) =>
                {
                    string v = GetText(n, null);
                    if (v == null) return d;
                    v = v.Trim();
                    // Text such as "5" or "yes" reads as False, not as the default; only a name
                    // never set gives the default.
                    return v.Equals("True", StringComparison.OrdinalIgnoreCase) || v == "-1" || v == "1";
                }, (n, v) => SetText(n, v ? "True" : "False"));
            }
        }
        public LibLorbeto.NamedValues<int> Int
        {
            get
            {
                return new LibLorbeto.NamedValues<int>((n, d) =>
                {
                    int i;
                    string v = GetText(n, null);
                    // Int.set 5 stores "5", which Str reads as "5" and Bool reads as False; text
                    // that does not parse gives the default.
                    return v != null && int.TryParse(v.Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, out i) ? i : d;
                }, (n, v) => SetText(n, v.ToString(CultureInfo.InvariantCulture)));
            }
        }
        public LibLorbeto.NamedValues<string> Field
        {
            get { return Str; }
        }
        /// <summary>Reading a list never set creates it empty, so callers can add to what they read.</summary>
        public LibLorbeto.NamedValues<LibLorbeto.clsCollection<string>> Collection
        {
            // The default the caller passes is ignored, and setting null stores an empty list.
            get { return new LibLorbeto.NamedValues<LibLorbeto.clsCollection<string>>((n, d) => GetCollection(n), (n, v) => mCollections[n] = v ?? new LibLorbeto.clsCollection<string>()); }
        }
        private LibLorbeto.clsCollection<string> GetCollection(string Name)
        {
            LibLorbeto.clsCollection<string> c;
            if (!mCollections.TryGetValue(Name, out c))
            {
                c = new LibLorbeto.clsCollection<string>();
                mCollections[Name] = c;
            }
            return c;
        }
        /// <summary>An empty Key adds the value without a key.</summary>
        public void AddToCollection(string CollectionName, string Value, string Key = "")
        {
            GetCollection(CollectionName).Add(Value, string.IsNullOrEmpty(Key) ? null : Key);
        }
        /// <summary>Removes every entry equal to Value.</summary>
        public void RemoveFromCollection(string CollectionName, string Value)
        {
            var c = GetCollection(CollectionName);
            // Runs from the last item down so each removal leaves the items still to check at
            // their indexes (1 to Count).
            for (int i = c.Count(); i >= 1; i--)
            {
                if (c.Item(i) == Value) c.Remove(i);
            }
        }
        public void EraseAllFromCollection(string CollectionName)
        {
            GetCollection(CollectionName).Clear();
        }
        public void Clear()
        {
            mValues.Clear();
            mOrder.Clear();
            mCollections.Clear();
        }
        public bool Contains(string Name)
        {
            return mValues.ContainsKey(Name) || mCollections.ContainsKey(Name);
        }
        public void Remove(string Name)
        {
            // mOrder holds the spelling first set, which can differ from Name in case, so its
            // entries are matched without case.
            if (mValues.Remove(Name)) mOrder.RemoveAll(n => string.Equals(n, Name, StringComparison.OrdinalIgnoreCase));
            mCollections.Remove(Name);
        }

        /// <summary>
        /// Reads the first &lt;Fields&gt; block in XML (or XML itself when it has none), so a whole
        /// record can be passed. ClearFirst drops every value not in the block.
        /// </summary>
        public bool CreateFromXML(string XML, bool ClearFirst)
        {
            // Clears before the empty check, so ClearFirst with no XML still empties the store and
            // returns False.
            if (ClearFirst) Clear();
            if (string.IsNullOrEmpty(XML)) return false;
            var cXML = new clsXml();
            string block = cXML.ExtractWithTags(XML, "<Fields>", "</Fields>");
            // ExtractWithTags keeps the tags themselves; the patterns below match inside them as
            // well.
            if (block.Length == 0) block = XML;
            foreach (Match m in CollectionRx.Matches(block))
            {
                var c = new LibLorbeto.clsCollection<string>();
                foreach (Match it in ItemRx.Matches(m.Groups[2].Value))
                {
                    c.Add(clsXml.Unescape(it.Groups[2].Value), it.Groups[1].Success ? clsXml.Unescape(it.Groups[1].Value) : null);
                }
                mCollections[clsXml.Unescape(m.Groups[1].Value)] = c;
            }
            // Lists are read first and then removed from the text, so only fields outside them are
            // read here; a read list replaces any list of the same name.
            foreach (Match m in FieldRx.Matches(CollectionRx.Replace(block, "")))
            {
                SetText(clsXml.Unescape(m.Groups[1].Value), clsXml.Unescape(m.Groups[2].Value));
            }
            return true;
        }

        public string DataAsXML()
        {
            var sb = new StringBuilder();
            sb.Append("\t\t<Fields>");
            foreach (string n in mOrder)
            {
                // Lookup here is by the stored spelling, which the dictionary matches without
                // case.
                sb.Append("\r\n\t\t\t<Field Name=\"").Append(clsXml.Escape(n)).Append("\">").Append(clsXml.Escape(mValues[n])).Append("</Field>");
            }
            foreach (var kv in mCollections)
            {
                // An empty list is not written; reading it later still yields an empty list from
                // GetCollection.
                if (kv.Value.Count() == 0) continue;
                sb.Append("\r\n\t\t\t<Collection Name=\"").Append(clsXml.Escape(kv.Key)).Append("\">");
                for (int i = 1; i <= kv.Value.Count(); i++)
                {
                    string key = kv.Value.KeyFromIndex(i);
                    // An item with no key is written without a Key attribute, and CreateFromXML
                    // reads that item back with a null key.
                    sb.Append("\r\n\t\t\t\t<Item").Append(string.IsNullOrEmpty(key) ? "" : " Key=\"" + clsXml.Escape(key) + "\"").Append(">")
                      .Append(clsXml.Escape(kv.Value.Item(i))).Append("</Item>");
                }
                sb.Append("\r\n\t\t\t</Collection>");
            }
            sb.Append("\r\n\t\t</Fields>");
            return sb.ToString();
        }
    }
}
