/*
 * Writes a minimal .docx package: content types, package relationships, a document relationship to
 * the styles part, the styles part and the main document. DocumentXml runs before StylesXml
 * because it collects the style names StylesXml must define. Inside DocumentXml, markup tokens
 * update formatting flags and alignment, while each text token becomes a deferred run closure. At
 * every newline endPara writes the paragraph properties and then replays the runs, so properties
 * set anywhere in a line still land before its text.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;
using System.Xml;

namespace LibLorbeto.DocX
{
    /// <summary>
    /// Writes markup as a Word document (WordprocessingML in a zip): one paragraph per line, runs
    /// for [b] [i] [u] [s] and highlights, [c] [r] alignment, [pb] page breaks and [style=name]
    /// paragraph styles (each a bold, centred heading style). Raw blocks for other formats are written as text.
    /// </summary>
    public class clsWriteDocX
    {
        internal const string W = "http://schemas.openxmlformats.org/wordprocessingml/2006/main";
        /// <summary>
        /// A [h] number picks a 1-based entry here; DocumentXml clamps it to the table's range.
        /// </summary>
        private static readonly string[] HighlightNames = { "yellow", "green", "cyan", "magenta", "red", "blue", "lightGray", "darkYellow", "lightGray" };

        /// <summary>Without a font name or size, the reader's defaults are left in place. False when writing fails.</summary>
        public bool WriteMarkup(string Markup, string OutputFilename, string FontName = "", float FontSize = 0)
        {
            try
            {
                // ZipFile.Open in Create mode will not overwrite an existing file, so any old
                // output is removed first.
                if (File.Exists(OutputFilename)) File.Delete(OutputFilename);
                using (var zip = ZipFile.Open(OutputFilename, ZipArchiveMode.Create))
                {
                    AddEntry(zip, "[Content_Types].xml",
                        "<?xml version=\"1.0\" encoding=\"UTF-8\" standalone=\"yes\"?>" +
                        "<Types xmlns=\"http://schemas.openxmlformats.org/package/2006/content-types\">" +
                        "<Default Extension=\"rels\" ContentType=\"application/vnd.openxmlformats-package.relationships+xml\"/>" +
                        "<Default Extension=\"xml\" ContentType=\"application/xml\"/>" +
                        "<Override PartName=\"/word/document.xml\" ContentType=\"application/vnd.openxmlformats-officedocument.wordprocessingml.document.main+xml\"/>" +
                        "<Override PartName=\"/word/styles.xml\" ContentType=\"application/vnd.openxmlformats-officedocument.wordprocessingml.styles+xml\"/>" +
                        "</Types>");
                    AddEntry(zip, "_rels/.rels",
                        "<?xml version=\"1.0\" encoding=\"UTF-8\" standalone=\"yes\"?>" +
                        "<Relationships xmlns=\"http://schemas.openxmlformats.org/package/2006/relationships\">" +
                        "<Relationship Id=\"rId1\" Type=\"http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument\" Target=\"word/document.xml\"/>" +
                        "</Relationships>");
                    AddEntry(zip, "word/_rels/document.xml.rels",
                        "<?xml version=\"1.0\" encoding=\"UTF-8\" standalone=\"yes\"?>" +
                        "<Relationships xmlns=\"http://schemas.openxmlformats.org/package/2006/relationships\">" +
                        "<Relationship Id=\"rId1\" Type=\"http://schemas.openxmlformats.org/officeDocument/2006/relationships/styles\" Target=\"styles.xml\"/>" +
                        "</Relationships>");
                    var Styles = new List<string>();
                    // A null markup is treated as empty, which still produces one empty paragraph.
                    string Document = DocumentXml(Markup ?? "", Styles);
                    AddEntry(zip, "word/styles.xml", StylesXml(FontName, FontSize, Styles));
                    AddEntry(zip, "word/document.xml", Document);
                }
                return true;
            }
            catch (Exception ex)
            {
                Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod());
                return false;
            }
        }

        private static void AddEntry(ZipArchive zip, string Name, string Content)
        {
            // UTF8Encoding(false) writes no byte order mark ahead of the XML declaration.
            using (var w = new StreamWriter(zip.CreateEntry(Name).Open(), new UTF8Encoding(false)))
                w.Write(Content);
        }

        private static string StylesXml(string FontName, float FontSize, List<string> Styles)
        {
            var sb = new StringBuilder();
            sb.Append("<?xml version=\"1.0\" encoding=\"UTF-8\" standalone=\"yes\"?><w:styles xmlns:w=\"").Append(W).Append("\"><w:docDefaults><w:rPrDefault><w:rPr>");
            if (!string.IsNullOrEmpty(FontName))
            {
                // Escape keeps quotes and angle brackets in the font name from breaking the
                // attribute.
                string f = System.Security.SecurityElement.Escape(FontName);
                sb.Append("<w:rFonts w:ascii=\"").Append(f).Append("\" w:hAnsi=\"").Append(f).Append("\" w:cs=\"").Append(f).Append("\"/>");
            }
            // w:sz is in half-points: 11 pt becomes 22, and 10.25 pt gives 20.5, which Math.Round
            // takes to the even value 20.
            if (FontSize > 0) sb.Append("<w:sz w:val=\"").Append((int)Math.Round(FontSize * 2)).Append("\"/>");
            sb.Append("</w:rPr></w:rPrDefault></w:docDefaults>");
            // Every collected style gets the same definition: keep with next, centred, bold.
            foreach (string n in Styles)
                sb.Append("<w:style w:type=\"paragraph\" w:customStyle=\"1\" w:styleId=\"").Append(n).Append("\"><w:name w:val=\"").Append(n)
                  .Append("\"/><w:pPr><w:keepNext/><w:jc w:val=\"center\"/></w:pPr><w:rPr><w:b/></w:rPr></w:style>");
            sb.Append("</w:styles>");
            return sb.ToString();
        }

        private static string DocumentXml(string Markup, List<string> Styles)
        {
            // The writer fills a memory stream without a byte order mark, so the string decoded at
            // the end starts with the XML declaration itself.
            var settings = new XmlWriterSettings { Encoding = new UTF8Encoding(false) };
            var ms = new MemoryStream();
            using (var x = XmlWriter.Create(ms, settings))
            {
                x.WriteStartDocument(true);
                x.WriteStartElement("w", "document", W);
                x.WriteStartElement("w", "body", W);

                // Formatting flags and align carry over across newlines; endPara resets only
                // paraAlign and style.
                bool b = false, i = false, u = false, s = false;
                int hl = 0;
                // An opening alignment tag sets both align and paraAlign, while its closing tag
                // clears only align, so "[c]Title[/c]" still centres its own paragraph and the
                // next line gets no alignment.
                string align = null, paraAlign = null, style = null;
                // Runs are deferred because a style or alignment tag later in the line must still
                // go into pPr, which has to precede the runs.
                var runs = new List<Action>();
                Action endPara = () =>
                {
                    x.WriteStartElement("w", "p", W);
                    string a = paraAlign ?? align;
                    // pPr is only written when there is something to put in it; pStyle comes
                    // before jc, as the schema orders them.
                    if (a == "c" || a == "r" || style != null)
                    {
                        x.WriteStartElement("w", "pPr", W);
                        if (style != null)
                        {
                            x.WriteStartElement("w", "pStyle", W);
                            x.WriteAttributeString("w", "val", W, style);
                            x.WriteEndElement();
                        }
                        if (a == "c" || a == "r")
                        {
                            x.WriteStartElement("w", "jc", W);
                            x.WriteAttributeString("w", "val", W, a == "c" ? "center" : "right");
                            x.WriteEndElement();
                        }
                        x.WriteEndElement();
                    }
                    foreach (var r in runs) r();
                    x.WriteEndElement();
                    runs.Clear();
                    paraAlign = null;
                    style = null;
                };

                foreach (var t in MarkupTokens.Tokenize(Markup))
                {
                    switch (t.Kind)
                    {
                        case MarkupTokens.Kind.Newline:
                            endPara();
                            break;
                        case MarkupTokens.Kind.Tag:
                            switch (t.Name)
                            {
                                case "b": b = !t.Closing; break;
                                case "i": i = !t.Closing; break;
                                case "u": u = !t.Closing; break;
                                case "s": s = !t.Closing; break;
                                // The number is clamped to the table: Number 0 becomes 1 and 20
                                // becomes 9, the table's length.
                                case "h": hl = t.Closing ? 0 : Math.Max(1, Math.Min(t.Number, HighlightNames.Length)); break;
                                case "pb":
                                    runs.Add(() =>
                                    {
                                        x.WriteStartElement("w", "r", W);
                                        x.WriteStartElement("w", "br", W);
                                        x.WriteAttributeString("w", "type", W, "page");
                                        x.WriteEndElement();
                                        x.WriteEndElement();
                                    });
                                    break;
                                case "style":
                                    if (!t.Closing)
                                    {
                                        // Takes Text to be the whole tag, with the name between
                                        // "[style=" (7 characters) and the closing bracket: for
                                        // "[style=Heading]", length 15, Substring(7, 7) is
                                        // "Heading".
                                        style = t.Text.Substring(7, t.Text.Length - 8);
                                        // Each name is listed once, so styles.xml defines it once.
                                        if (!Styles.Contains(style)) Styles.Add(style);
                                    }
                                    break;
                                default:
                                    // Any other tag name is treated as alignment; names other than
                                    // c and r are stored but write no jc.
                                    if (t.Closing) align = null; else align = paraAlign = t.Name;
                                    break;
                            }
                            break;
                        default:
                            // Raw blocks are written as text using their Whole value rather than
                            // Text.
                            string text = t.Kind == MarkupTokens.Kind.Raw ? t.Whole : t.Text;
                            // Flags are copied to locals so each closure keeps the formatting in
                            // force at this token, not whatever holds when endPara replays it.
                            bool rb = b, ri = i, ru = u, rs = s;
                            int rh = hl;
                            runs.Add(() => WriteRun(x, text, rb, ri, ru, rs, rh));
                            break;
                    }
                }
                // The last line is flushed here, so even empty markup yields one empty paragraph
                // and the body is never empty.
                endPara();
                x.WriteEndElement();
                x.WriteEndElement();
            }
            return Encoding.UTF8.GetString(ms.ToArray());
        }

        private static void WriteRun(XmlWriter x, string Text, bool B, bool I, bool U, bool S, int Hl)
        {
            x.WriteStartElement("w", "r", W);
            // rPr children are written in the schema's order: b, i, strike, highlight, then u.
            if (B || I || U || S || Hl > 0)
            {
                x.WriteStartElement("w", "rPr", W);
                if (B) x.WriteElementString("w", "b", W, null);
                if (I) x.WriteElementString("w", "i", W, null);
                if (S) x.WriteElementString("w", "strike", W, null);
                if (Hl > 0)
                {
                    x.WriteStartElement("w", "highlight", W);
                    x.WriteAttributeString("w", "val", W, HighlightNames[Hl - 1]);
                    x.WriteEndElement();
                }
                if (U)
                {
                    x.WriteStartElement("w", "u", W);
                    x.WriteAttributeString("w", "val", W, "single");
                    x.WriteEndElement();
                }
                x.WriteEndElement();
            }
            // Tabs become w:tab elements between text pieces, and empty pieces are skipped:
            // "a<tab><tab>b" gives text a, two tabs, then text b.
            string[] parts = Text.Split('\t');
            for (int n = 0; n < parts.Length; n++)
            {
                if (n > 0) x.WriteElementString("w", "tab", W, null);
                if (parts[n].Length == 0) continue;
                x.WriteStartElement("w", "t", W);
                // xml:space=preserve stops leading and trailing spaces from being dropped.
                x.WriteAttributeString("xml", "space", null, "preserve");
                x.WriteString(XmlSafe(parts[n]));
                x.WriteEndElement();
            }
            x.WriteEndElement();
        }

        private static string XmlSafe(string Text)
        {
            var sb = new StringBuilder(Text.Length);
            // Characters XML 1.0 cannot hold, such as control characters, are dropped because
            // XmlWriter would throw on them; surrogate halves pass because IsXmlChar rejects each
            // half on its own.
            foreach (char ch in Text) if (XmlConvert.IsXmlChar(ch) || char.IsSurrogate(ch)) sb.Append(ch);
            return sb.ToString();
        }
    }
}
