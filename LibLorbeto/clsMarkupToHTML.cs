using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;

namespace LibLorbeto
{
    /// <summary>
    /// Turns markup into HTML paragraphs: one &lt;p&gt; per line, [c] as class 'centered', [r] and
    /// [l] as text-align, [b] [i] [u] [s] as b, i, u and s, opened again on each line they span.
    /// Highlights are dropped. [pb] is left for the caller to replace. A line holding only an
    /// "&lt;htm ... /htm&gt;" block gives that HTML alone, and a whole HTML document passes unchanged.
    /// </summary>
    public class clsMarkupToHTML
    {
        /// <param name="EncodeText">Writes &amp;, &lt; and &gt; in the text as entities; otherwise HTML typed in the text stays HTML.</param>
        public string MarkupToHTMLExport(string Markup, bool EncodeText)
        {
            return Convert(Markup, EncodeText);
        }

        internal static string Convert(string Markup, bool EncodeText)
        {
            if (string.IsNullOrEmpty(Markup)) return "";
            if (Markup.TrimStart().StartsWith("<html", StringComparison.OrdinalIgnoreCase)) return Markup;

            var lines = new List<string>();
            var open = new List<string>();
            var para = new StringBuilder();
            bool hasText = false, onlyPb = false;
            string align = null, paraAlign = null;

            Action endPara = () =>
            {
                if (hasText) for (int x = open.Count - 1; x >= 0; x--) para.Append("</").Append(open[x]).Append('>');
                string a = paraAlign ?? align;
                if (onlyPb || (!hasText && para.Length > 0)) lines.Add(para.ToString());
                else
                {
                    string tag = a == "c" ? "<p class='centered'>" : a == "r" ? "<p style='text-align: right;'>" : a == "l" ? "<p style='text-align: left;'>" : "<p>";
                    lines.Add(tag + (para.Length == 0 ? "&nbsp;" : para.ToString()) + "</p>");
                }
                para.Clear();
                hasText = onlyPb = false;
                paraAlign = null;
            };
            Action reopen = () =>
            {
                if (para.Length == 0 || !hasText)
                    foreach (string t in open) para.Append('<').Append(t).Append('>');
            };

            foreach (var t in MarkupTokens.Tokenize(Markup))
            {
                switch (t.Kind)
                {
                    case MarkupTokens.Kind.Newline:
                        endPara();
                        break;
                    case MarkupTokens.Kind.Raw:
                        if (t.Name == "htm") para.Append(t.Text);
                        break;
                    case MarkupTokens.Kind.Tag:
                        if (t.Name == "pb")
                        {
                            onlyPb = para.Length == 0;
                            if (!onlyPb) hasText = true;
                            para.Append("[pb]");
                        }
                        else if (t.Name == "c" || t.Name == "r" || t.Name == "l")
                        {
                            if (t.Closing) align = null; else align = paraAlign = t.Name;
                        }
                        else if (t.Name != "h" && t.Name != "style")
                        {
                            if (!hasText) { reopen(); hasText = true; }
                            onlyPb = false;
                            if (t.Closing)
                            {
                                int idx = open.LastIndexOf(t.Name);
                                if (idx < 0) break;
                                for (int x = open.Count - 1; x >= idx; x--) para.Append("</").Append(open[x]).Append('>');
                                open.RemoveAt(idx);
                                for (int x = idx; x < open.Count; x++) para.Append('<').Append(open[x]).Append('>');
                            }
                            else if (!open.Contains(t.Name))
                            {
                                open.Add(t.Name);
                                para.Append('<').Append(t.Name).Append('>');
                            }
                        }
                        break;
                    default:
                        if (!hasText) { reopen(); hasText = true; }
                        onlyPb = false;
                        para.Append(EncodeText ? System.Net.WebUtility.HtmlEncode(t.Text).Replace("&#39;", "'").Replace("&quot;", "\"") : t.Text);
                        break;
                }
            }
            endPara();
            return string.Join("\r\n", lines);
        }
    }
}
