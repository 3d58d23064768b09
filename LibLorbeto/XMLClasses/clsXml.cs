using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;

namespace LibLorbeto.XMLClasses
{
    /// <summary>
    /// Writes and reads the tagged text of the project files. Tags are found without regard to
    /// case, so "&lt;SCENES&gt;" finds "&lt;Scenes&gt;". A tag may be given as a bare name ("Title")
    /// or as the open tag ("&lt;Title&gt;") with its close tag; a missing close tag is made from
    /// the open tag. A missing element reads as "", 0, False or Date.MinValue.
    /// </summary>
    public class clsXml
    {
        private const StringComparison NoCase = StringComparison.OrdinalIgnoreCase;
        private const string DateFormat = "yyyy-MM-dd HH:mm:ss";
        private const string TimeFormat = "HH:mm:ss";

        private static void Tags(string OpenTagOrName, string CloseTag, out string Open, out string Close)
        {
            if (OpenTagOrName.StartsWith("<", StringComparison.Ordinal))
            {
                Open = OpenTagOrName;
                Close = string.IsNullOrEmpty(CloseTag) ? "</" + OpenTagOrName.Substring(1) : CloseTag;
            }
            else
            {
                Open = "<" + OpenTagOrName + ">";
                Close = "</" + OpenTagOrName + ">";
            }
        }

        /// <summary>&amp;, &lt;, &gt; and &quot; become entities so a value cannot end or open a tag.</summary>
        public static string Escape(string Value)
        {
            return (Value ?? "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("\"", "&quot;");
        }

        public static string Unescape(string Value)
        {
            return (Value ?? "").Replace("&quot;", "\"").Replace("&lt;", "<").Replace("&gt;", ">").Replace("&amp;", "&");
        }

        /// <summary>
        /// The raw text between the first Open and the first Close after it; null when either is
        /// missing. A CDATA value is skipped whole, so a close tag inside it does not end the element.
        /// </summary>
        private static string Inner(string XML, string Open, string Close)
        {
            if (string.IsNullOrEmpty(XML)) return null;
            int s = XML.IndexOf(Open, NoCase);
            if (s < 0) return null;
            s += Open.Length;
            int from = s;
            int p = s;
            while (p < XML.Length && char.IsWhiteSpace(XML[p])) p++;
            while (string.CompareOrdinal(XML, p, "<![CDATA[", 0, 9) == 0)
            {
                int e = XML.IndexOf("]]>", p + 9, StringComparison.Ordinal);
                if (e < 0) break;
                p = e + 3;
                from = p;
            }
            int c = XML.IndexOf(Close, from, NoCase);
            if (c < 0) return null;
            return XML.Substring(s, c - s);
        }

        /// <summary>Joins CDATA sections (a value holding "]]&gt;" is written as two) or unescapes plain text.</summary>
        private static string Value(string Inner)
        {
            if (Inner == null) return "";
            string t = Inner.Trim();
            if (!t.StartsWith("<![CDATA[", StringComparison.Ordinal)) return Unescape(Inner);
            var sb = new StringBuilder();
            int p = 0;
            while (string.CompareOrdinal(t, p, "<![CDATA[", 0, 9) == 0)
            {
                int e = t.IndexOf("]]>", p + 9, StringComparison.Ordinal);
                if (e < 0) { sb.Append(t.Substring(p + 9)); break; }
                sb.Append(t, p + 9, e - p - 9);
                p = e + 3;
            }
            return sb.ToString();
        }

        public string Enclose(object Value, string OpenTagOrName, string CloseTag = "")
        {
            string o, c;
            if (OpenTagOrName.StartsWith("<", StringComparison.Ordinal) && !string.IsNullOrEmpty(CloseTag))
                return OpenTagOrName + Convert.ToString(Value, CultureInfo.InvariantCulture) + CloseTag;
            Tags(OpenTagOrName, CloseTag, out o, out c);
            return o + Convert.ToString(Value, CultureInfo.InvariantCulture) + c;
        }
        public string EncloseBase64(string Value, string Tag, bool Option)
        {
            return Enclose(Convert.ToBase64String(Encoding.UTF8.GetBytes(Value ?? "")), Tag);
        }
        public string EncloseBool(bool Value, string OpenTagOrName, string CloseTag = "")
        {
            return Enclose(Value ? "True" : "False", OpenTagOrName, CloseTag);
        }
        public string EncloseCData(string Value, string OpenTagOrName, string CloseTag = "")
        {
            return Enclose("<![CDATA[" + (Value ?? "").Replace("]]>", "]]]]><![CDATA[>") + "]]>", OpenTagOrName, CloseTag);
        }
        public string EncloseDate(DateTime Value, string OpenTagOrName, string CloseTag = "")
        {
            return Enclose(Value.ToString(DateFormat, CultureInfo.InvariantCulture), OpenTagOrName, CloseTag);
        }
        public string EncloseInt(int Value, string OpenTagOrName, string CloseTag = "")
        {
            return Enclose(Value, OpenTagOrName, CloseTag);
        }
        public string EncloseString(string Value, string Tag)
        {
            return Enclose(Escape(Value), Tag);
        }
        public string EncloseTime(DateTime Value, string Tag)
        {
            return Enclose(Value.ToString(TimeFormat, CultureInfo.InvariantCulture), Tag);
        }

        /// <summary>The raw text between &lt;Tag&gt; and &lt;/Tag&gt;, e.g. Extract(html, "body").</summary>
        public string Extract(string XML, string Tag)
        {
            string o, c;
            Tags(Tag, "", out o, out c);
            return ExtractBetweenTags(XML, o, c);
        }
        public void ExtractAllBetween(string Text, string StartTag, string EndTag, LibLorbeto.clsCollection<string> Results)
        {
            if (string.IsNullOrEmpty(Text)) return;
            int p = 0;
            while (true)
            {
                int s = Text.IndexOf(StartTag, p, NoCase);
                if (s < 0) return;
                s += StartTag.Length;
                int e = Text.IndexOf(EndTag, s, NoCase);
                if (e < 0) return;
                Results.Add(Text.Substring(s, e - s));
                p = e + EndTag.Length;
            }
        }
        public byte[] ExtractBase64(string XML, string OpenTag, string CloseTag)
        {
            try
            {
                return Convert.FromBase64String(ExtractString(XML, OpenTag, CloseTag).Trim());
            }
            catch (FormatException)
            {
                return new byte[0];
            }
        }
        /// <summary>The raw text between the first StartTag and the EndTag after it; "" when either is missing.</summary>
        public string ExtractBetweenTags(string Text, string StartTag, string EndTag)
        {
            if (string.IsNullOrEmpty(Text)) return "";
            int s = Text.IndexOf(StartTag, NoCase);
            if (s < 0) return "";
            s += StartTag.Length;
            int e = Text.IndexOf(EndTag, s, NoCase);
            if (e < 0) return "";
            return Text.Substring(s, e - s);
        }
        public bool ExtractBool(string XML, string OpenTagOrName, string CloseTag = "")
        {
            string v = ExtractString(XML, OpenTagOrName, CloseTag).Trim();
            return v.Equals("True", NoCase) || v == "-1" || v == "1" || v.Equals("yes", NoCase);
        }
        public string ExtractCData(string XML, string OpenTagOrName, string CloseTag = "")
        {
            string o, c;
            Tags(OpenTagOrName, CloseTag, out o, out c);
            return Value(Inner(XML, o, c));
        }
        public DateTime ExtractDate(string XML, string OpenTagOrName, string CloseTag = "")
        {
            string v = ExtractString(XML, OpenTagOrName, CloseTag).Trim();
            DateTime d;
            if (DateTime.TryParseExact(v, DateFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, out d)) return d;
            if (DateTime.TryParse(v, CultureInfo.InvariantCulture, DateTimeStyles.None, out d)) return d;
            if (DateTime.TryParse(v, CultureInfo.CurrentCulture, DateTimeStyles.None, out d)) return d;
            return DateTime.MinValue;
        }

        /// <summary>
        /// The first &lt;ChildTag&gt; block (tags included) that sits directly inside &lt;ParentTag&gt;,
        /// so a block of the same name nested deeper is passed over; "" when there is none.
        /// </summary>
        public string ExtractDirectChildBlock(string XML, string ParentTag, string ChildTag)
        {
            string po, pc, co, cc;
            Tags(ParentTag, "", out po, out pc);
            Tags(ChildTag, "", out co, out cc);
            if (string.IsNullOrEmpty(XML)) return "";
            int p = XML.IndexOf(po, NoCase);
            if (p < 0) return "";
            p += po.Length;
            string childName = co.Substring(1, co.Length - 2);
            int depth = 0;
            int start = -1;
            while (p < XML.Length)
            {
                int lt = XML.IndexOf('<', p);
                if (lt < 0) break;
                if (string.CompareOrdinal(XML, lt, "<![CDATA[", 0, 9) == 0)
                {
                    int e = XML.IndexOf("]]>", lt, StringComparison.Ordinal);
                    if (e < 0) break;
                    p = e + 3;
                    continue;
                }
                int gt = XML.IndexOf('>', lt);
                if (gt < 0) break;
                string tag = XML.Substring(lt + 1, gt - lt - 1);
                p = gt + 1;
                if (tag.Length == 0 || tag[0] == '?' || tag[0] == '!' || tag[tag.Length - 1] == '/') continue;
                bool closing = tag[0] == '/';
                string name = tag.TrimStart('/').Split(' ', '\t', '\r', '\n')[0];
                if (closing)
                {
                    if (depth == 0) break; // end of the parent
                    depth--;
                    if (depth == 0 && start >= 0 && name.Equals(childName, NoCase))
                        return XML.Substring(start, p - start);
                }
                else
                {
                    if (depth == 0 && start < 0 && name.Equals(childName, NoCase)) start = lt;
                    depth++;
                }
            }
            return "";
        }
        public string ExtractFromTags(string Text, string StartTag, string EndTag, bool Option)
        {
            return Option ? ExtractWithTags(Text, StartTag, EndTag) : ExtractBetweenTags(Text, StartTag, EndTag);
        }
        public int ExtractInt(string XML, string OpenTagOrName, string CloseTag = "")
        {
            int i;
            int.TryParse(ExtractString(XML, OpenTagOrName, CloseTag).Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, out i);
            return i;
        }
        /// <summary>Plain text is unescaped; a CDATA value is read as ExtractCData reads it.</summary>
        public string ExtractString(string XML, string OpenTagOrName, string CloseTag = "")
        {
            return ExtractCData(XML, OpenTagOrName, CloseTag);
        }
        /// <summary>The time of day on Date.MinValue's date, as a VB time-only Date.</summary>
        public DateTime ExtractTime(string XML, string OpenTag, string CloseTag)
        {
            DateTime d;
            if (DateTime.TryParseExact(ExtractString(XML, OpenTag, CloseTag).Trim(), TimeFormat, CultureInfo.InvariantCulture, DateTimeStyles.NoCurrentDateDefault, out d))
                return DateTime.MinValue.Add(d.TimeOfDay);
            return DateTime.MinValue;
        }
        /// <summary>From the first OpenTag through the CloseTag after it, tags included; "" when missing.</summary>
        public string ExtractWithTags(string XML, string OpenTag, string CloseTag)
        {
            if (string.IsNullOrEmpty(XML)) return "";
            int s = XML.IndexOf(OpenTag, NoCase);
            if (s < 0) return "";
            int e = XML.IndexOf(CloseTag, s + OpenTag.Length, NoCase);
            if (e < 0) return "";
            return XML.Substring(s, e + CloseTag.Length - s);
        }

        /// <summary>
        /// Splits the text between OpenTag and CloseTag after each ItemCloseTag; every piece keeps its
        /// close tag and the rest after the last one is the last piece. False (and no pieces) when the
        /// block is missing.
        /// </summary>
        public bool ExtractXMLArray(string XML, string OpenTag, string CloseTag, string ItemCloseTag, ref string[] Items)
        {
            string block = Inner(XML, OpenTag, CloseTag);
            if (block == null)
            {
                Items = new string[0];
                return false;
            }
            return ExtractXMLArray(block, ItemCloseTag, ref Items);
        }
        public string[] ExtractXMLArray(string XML, string Separator)
        {
            var pieces = new List<string>();
            string text = XML ?? "";
            int p = 0;
            while (true)
            {
                int e = text.IndexOf(Separator, p, NoCase);
                if (e < 0) break;
                pieces.Add(text.Substring(p, e + Separator.Length - p));
                p = e + Separator.Length;
            }
            if (p < text.Length) pieces.Add(text.Substring(p));
            return pieces.ToArray();
        }
        public bool ExtractXMLArray(string XML, string Separator, ref string[] Items)
        {
            Items = ExtractXMLArray(XML, Separator);
            return Items.Length > 0;
        }
        /// <summary>Removes every StartTag ... EndTag span, both included, e.g. comments between "/*" and "*/".</summary>
        public string StripBetweenTagsF(string Text, string StartTag, string EndTag)
        {
            if (string.IsNullOrEmpty(Text)) return Text ?? "";
            var sb = new StringBuilder();
            int p = 0;
            while (true)
            {
                int s = Text.IndexOf(StartTag, p, NoCase);
                if (s < 0) break;
                int e = Text.IndexOf(EndTag, s + StartTag.Length, NoCase);
                if (e < 0) break;
                sb.Append(Text, p, s - p);
                p = e + EndTag.Length;
            }
            sb.Append(Text, p, Text.Length - p);
            return sb.ToString();
        }
        public string XMLHeaderUTF { get { return "<?xml version=\"1.0\" encoding=\"utf-8\"?>"; } }
        public string XMLHeaderV5 { get { return "<?xml version=\"1.0\"?>"; } }
        public string XMLHeaderV6 { get { return "<?xml version=\"1.0\" encoding=\"utf-8\"?>"; } }
    }
}
