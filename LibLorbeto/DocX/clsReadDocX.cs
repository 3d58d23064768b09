/*
 * Opens a .docx as a zip, loads word/document.xml and, when present, word/styles.xml, then walks
 * each paragraph's runs in document order. For every piece of text it closes and opens markup tags
 * so that the open set matches the run's formatting, keeping a per-paragraph list of open tags
 * that Close unwinds in reverse. RunTags merges a run's character style with its own properties,
 * and On reads a single toggle. Lines are joined with CRLF.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;
using System.Xml.Linq;

namespace LibLorbeto.DocX
{
    /// <summary>
    /// Reads the body of a Word document as markup: one line per paragraph, [b] [i] [u] [s] and
    /// [h] from run properties (also through character styles), [c] and [r] from paragraph
    /// alignment, [pb] for page breaks and a tab for each tab.
    /// </summary>
    public class clsReadDocX
    {
        private static readonly XNamespace W = clsWriteDocX.W;

        public string ReadFileToMarkup(string Filename)
        {
            XDocument doc, styles = null;
            using (var zip = ZipFile.OpenRead(Filename))
            {
                var entry = zip.GetEntry("word/document.xml");
                // A package with no main document part yields an empty string, as does a missing
                // body below.
                if (entry == null) return "";
                using (var s = entry.Open()) doc = XDocument.Load(s);
                var st = zip.GetEntry("word/styles.xml");
                if (st != null) using (var s = st.Open()) styles = XDocument.Load(s);
            }

            var body = doc.Root.Element(W + "body");
            if (body == null) return "";
            var lines = new List<string>();
            // Descendants also reaches paragraphs nested in tables, so each cell paragraph becomes
            // its own line.
            foreach (var p in body.Descendants(W + "p"))
            {
                var pPr = p.Element(W + "pPr");
                string jc = pPr?.Element(W + "jc")?.Attribute(W + "val")?.Value;
                // "end" counts as right; any other value, such as left or both, adds no alignment
                // tag.
                string align = jc == "center" ? "c" : (jc == "right" || jc == "end") ? "r" : null;

                var sb = new StringBuilder();
                var open = new List<string>();
                foreach (var r in p.Descendants(W + "r"))
                {
                    // Runs that belong to a paragraph nested inside this one are skipped here,
                    // because that paragraph is visited on its own.
                    if (r.Ancestors(W + "p").First() != p) continue;
                    var want = RunTags(r.Element(W + "rPr"), styles);
                    foreach (var el in r.Elements())
                    {
                        string text = null;
                        if (el.Name == W + "t") text = el.Value;
                        else if (el.Name == W + "tab") text = "\t";
                        else if (el.Name == W + "noBreakHyphen") text = "\u2011";
                        else if (el.Name == W + "br" || el.Name == W + "cr")
                        {
                            // A page break first closes every open tag so [pb] never sits inside
                            // formatting; other breaks leave a U+0001 marker that splits the line
                            // later.
                            if ((string)el.Attribute(W + "type") == "page") { Close(sb, open, 0); sb.Append("[pb]"); }
                            else text = "\u0001";
                        }
                        if (text == null) continue;
                        // keep is the longest leading stretch of open tags that are still wanted;
                        // everything after it is closed even if wanted, then reopened. With open
                        // b, i and want i, keep is 0, so the output gets [/i][/b][i].
                        int keep = 0;
                        while (keep < open.Count && want.Contains(open[keep])) keep++;
                        Close(sb, open, keep);
                        foreach (string w in want) if (!open.Contains(w)) { sb.Append('[').Append(w).Append(']'); open.Add(w); }
                        sb.Append(text);
                    }
                }
                Close(sb, open, 0);
                string line = sb.ToString();
                // Each soft-break piece becomes its own line, and only nonempty pieces get the
                // alignment wrapper.
                foreach (string part in line.Split('\u0001'))
                    lines.Add(align != null && part.Length > 0 ? "[" + align + "]" + part + "[/" + align + "]" : part);
            }
            return string.Join("\r\n", lines);
        }

        private static void Close(StringBuilder sb, List<string> open, int Keep)
        {
            for (int x = open.Count - 1; x >= Keep; x--)
            {
                sb.Append("[/").Append(open[x]).Append(']');
                open.RemoveAt(x);
            }
        }

        private static bool On(XElement Prop)
        {
            if (Prop == null) return false;
            string v = (string)Prop.Attribute(W + "val");
            // A toggle with no val is on; "0", "false" and "none" turn it off, so <w:u
            // w:val="none"/> gives no [u].
            return v == null || (v != "0" && v != "false" && v != "none");
        }

        private static List<string> RunTags(XElement rPr, XDocument Styles)
        {
            var props = new List<XElement>();
            string styleId = rPr?.Element(W + "rStyle")?.Attribute(W + "val")?.Value;
            if (styleId != null && Styles != null)
            {
                // Only the directly named style is read; any style it is based on is not followed.
                var style = Styles.Root.Elements(W + "style").FirstOrDefault(x => (string)x.Attribute(W + "styleId") == styleId);
                var sPr = style?.Element(W + "rPr");
                if (sPr != null) props.Add(sPr);
            }
            // The run's own properties come after the style's, so they override it.
            if (rPr != null) props.Add(rPr);
            bool b = false, i = false, u = false, s = false, h = false;
            foreach (var pr in props)
            {
                // Only a property that is present changes its flag; otherwise the value taken from
                // the style stands.
                if (pr.Element(W + "b") != null) b = On(pr.Element(W + "b"));
                if (pr.Element(W + "i") != null) i = On(pr.Element(W + "i"));
                if (pr.Element(W + "u") != null) u = On(pr.Element(W + "u"));
                if (pr.Element(W + "strike") != null) s = On(pr.Element(W + "strike"));
                if (pr.Element(W + "highlight") != null) h = On(pr.Element(W + "highlight"));
            }
            // The fixed b, i, u, s, h order keeps tag order stable between runs, which the keep
            // comparison in ReadFileToMarkup depends on.
            var want = new List<string>();
            if (b) want.Add("b");
            if (i) want.Add("i");
            if (u) want.Add("u");
            if (s) want.Add("s");
            if (h) want.Add("h");
            return want;
        }
    }
}
