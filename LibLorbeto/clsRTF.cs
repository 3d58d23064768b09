/*
 * Converts text among RTF, the bracket markup and HTML, with markup as the hub. RTF goes in and
 * out through MarkupToRTF and RTFToMarkup, HTML output goes through clsMarkupToHTML.Convert, and
 * the plain-text and RTF-to-HTML routes chain these. MarkupTokens splits markup into text, tag,
 * line-end and raw-block tokens, which MarkupToRTF and clsMarkupToHTML both walk in order.
 * RTFToMarkup scans the RTF once, keeping a stack of per-group formatting states, and turns state
 * changes into balanced bracket tags through EmitText and CloseTags. Highlight numbers resolve
 * through the shared MarkupTokens.Highlights table in both directions.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Net;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;
using System.Text.RegularExpressions;

namespace LibLorbeto
{
    /// <summary>
    /// Converts between RTF, the program's bracket markup and HTML. Markup holds one paragraph per
    /// line (CRLF), inline tags [b] [i] [u] [s] and highlights [h]/[hN], paragraph alignment [c] [r]
    /// [l], page breaks [pb], and raw blocks "&lt;rtf ... /rtf&gt;" and "&lt;htm ... /htm&gt;" that
    /// pass unchanged into RTF and HTML output respectively.
    /// </summary>
    public class clsRTF
    {
        /// <summary>
        /// Backs DebugPath; its setter keeps it non-null.
        /// </summary>
        private string mDebugPath = "";

        /// <summary>Folder of the file being converted (set by importers).</summary>
        public virtual string DebugPath { get { return mDebugPath; } set { mDebugPath = value ?? ""; } }

        #region Markup to RTF

        /// <summary>
        /// Writes one RTF paragraph per markup line. The last one is not ended by \par: a
        /// RichTextBox under Mono would read that as one more, empty line. Without a font, Segoe UI
        /// 10 is used. The meaning of the flag is not visible from its callers; it changes nothing.
        /// </summary>
        public virtual string MarkupToRTF(string Markup, LibLorbeto.RTB.Font DefaultFont = null, bool Option = false)
        {
            // A null markup gives a document with one empty paragraph, because the final endPara
            // below always adds one.
            if (Markup == null) Markup = "";
            string FontName = DefaultFont == null ? "Segoe UI" : DefaultFont.Name;
            // The size goes into \fs in half-points: 10 points is written as \fs20.
            float FontSize = DefaultFont == null ? 10f : DefaultFont.Size;

            var sb = new StringBuilder();
            sb.Append(@"{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fnil\fcharset0 ").Append(FontName).Append(";}}");
            // Colour table entry 0 is left empty (the auto colour), so the N-th Highlights colour
            // sits at index N and \highlightN matches [hN].
            sb.Append(@"{\colortbl ;");
            foreach (int[] c in MarkupTokens.Highlights) sb.Append(@"\red").Append(c[0]).Append(@"\green").Append(c[1]).Append(@"\blue").Append(c[2]).Append(';');
            sb.Append("}\r\n");
            sb.Append(@"\viewkind4\uc1\pard\f0\fs").Append((int)Math.Round(FontSize * 2)).Append(' ');

            // These flags only choose the on or off form of each control word. RTF keeps character
            // formatting across \pard, so a tag spanning lines needs no reopening.
            bool b = false, i = false, u = false, s = false;
            int hl = 0;
            // align lasts from an opening [c], [r] or [l] until its closing tag. paraAlign is set
            // by an opening tag and cleared after each paragraph, so a line whose tag opens and
            // closes on that same line is still aligned.
            string align = null, paraAlign = null;
            var para = new StringBuilder();
            var paras = new List<string>();
            // Each paragraph starts with \pard to reset paragraph properties, then \qc or \qr.
            // Left and default alignment add nothing. Paragraphs are collected first so separators
            // can be placed only between them.
            Action endPara = () =>
            {
                string a = paraAlign ?? align;
                paras.Add(@"\pard" + (a == "c" ? @"\qc" : a == "r" ? @"\qr" : "") + " " + para.ToString());
                para.Clear();
                paraAlign = null;
            };

            foreach (var t in MarkupTokens.Tokenize(Markup))
            {
                switch (t.Kind)
                {
                    case MarkupTokens.Kind.Newline:
                        endPara();
                        break;
                    case MarkupTokens.Kind.Raw:
                        // An rtf raw block goes verbatim into the RTF. Any other raw block (htm)
                        // is written as escaped literal text, wrappers included.
                        if (t.Name == "rtf") para.Append(t.Text); else AppendRtfText(para, t.Whole);
                        break;
                    case MarkupTokens.Kind.Tag:
                        switch (t.Name)
                        {
                            case "b": b = !t.Closing; para.Append(b ? @"\b " : @"\b0 "); break;
                            case "i": i = !t.Closing; para.Append(i ? @"\i " : @"\i0 "); break;
                            case "u": u = !t.Closing; para.Append(u ? @"\ul " : @"\ulnone "); break;
                            case "s": s = !t.Closing; para.Append(s ? @"\strike " : @"\strike0 "); break;
                            case "h":
                                // The number is clamped to the table: [h] (Number 0) and [h0] give
                                // \highlight1, and [h12] gives \highlight9. A closing tag writes
                                // \highlight0, which ends highlighting.
                                hl = t.Closing ? 0 : Math.Max(1, Math.Min(t.Number, MarkupTokens.Highlights.Length));
                                para.Append(@"\highlight").Append(hl).Append(' ');
                                break;
                            case "pb": para.Append(@"\page "); break;
                            // The remaining names are c, r, l and style. A closing one ends the
                            // running alignment, and an opening one sets it for this line and
                            // later lines. Only c and r produce an RTF control word.
                            default:
                                if (t.Closing) align = null;
                                else { align = t.Name; paraAlign = t.Name; }
                                break;
                        }
                        break;
                    default:
                        AppendRtfText(para, t.Text);
                        break;
                }
            }
            // Text after the last line end forms the final paragraph, even when it is empty.
            endPara();

            // Markup with n lines yields n-1 \par separators. The CRLF after each is only for
            // readability, since RTF readers ignore raw line breaks.
            for (int x = 0; x < paras.Count; x++)
            {
                sb.Append(paras[x]);
                if (x < paras.Count - 1) sb.Append("\\par\r\n");
            }
            sb.Append('}');
            return sb.ToString();
        }

        private static void AppendRtfText(StringBuilder sb, string Text)
        {
            foreach (char ch in Text)
            {
                if (ch == '\\' || ch == '{' || ch == '}') sb.Append('\\').Append(ch);
                else if (ch == '\t') sb.Append(@"\tab ");
                else if (ch == '\r' || ch == '\n') sb.Append(@"\line ");
                else if (ch > 127) sb.Append(@"\u").Append((short)ch).Append('?');
                else sb.Append(ch);
            }
        }

        #endregion

        #region RTF to markup

        /// <summary>
        /// When one of these words is the first control word of a group, that group and every group
        /// nested in it are skipped. fldinst is listed but fldrslt is not, so a field contributes
        /// its displayed result.
        /// </summary>
        private static readonly HashSet<string> SkipDestinations = new HashSet<string>(StringComparer.Ordinal)
        {
            "fonttbl", "stylesheet", "info", "pict", "object", "header", "headerl", "headerr", "headerf",
            "footer", "footerl", "footerr", "footerf", "footnote", "listtable", "listoverridetable",
            "rsidtbl", "generator", "xmlnstbl", "themedata", "colorschememapping", "latentstyles",
            "datastore", "fldinst", "pntext", "pntxta", "pntxtb", "filetbl", "revtbl", "nonshppict",
            "shppict", "mmathPr", "userprops", "docvar", "bkmkstart", "bkmkend", "annotation", "atnid", "atnauthor"
        };

        private class RtfState
        {
            public bool Skip, ColorTable, B, I, U, S;
            public int Hl, Uc = 1;
            public RtfState Copy() { return (RtfState)MemberwiseClone(); }
        }

        /// <summary>
        /// Reads bold, italic, underline, strike-through, highlights, paragraph alignment, page
        /// breaks and special characters. Inline tags are closed at each paragraph end and opened
        /// again on the next, so every line is balanced. The \par a RichTextBox writes after the
        /// last paragraph adds no line. Text that is not RTF is returned as it is.
        /// </summary>
        public virtual string RTFToMarkup(string RTF)
        {
            if (RTF == null) return "";
            if (!RTF.TrimStart().StartsWith(@"{\rtf", StringComparison.Ordinal)) return RTF;

            // paras collects finished markup lines, and open lists the bracket tags currently open
            // in para, in opening order. colors holds the document's colour table in index order.
            var paras = new List<string>();
            var para = new StringBuilder();
            var open = new List<string>();
            var colors = new List<int[]>();
            int[] curColor = new int[3];
            var stack = new Stack<RtfState>();
            var st = new RtfState();
            string align = null;
            int skipChars = 0;
            // Bytes from \'hh escapes are collected and decoded together with the current code
            // page, so a multi-byte character split over several escapes is decoded as one.
            Encoding enc = GetEncoding(1252);
            var bytes = new List<byte>();

            // Must run before anything else is written to para and before the state changes, so
            // the decoded bytes take the formatting they were written under.
            Action flushBytes = () =>
            {
                if (bytes.Count == 0) return;
                string txt = enc.GetString(bytes.ToArray());
                bytes.Clear();
                EmitText(para, open, st, colors, txt);
            };
            // Every paragraph ends with all inline tags closed, and EmitText reopens them at the
            // next text. Alignment wraps the line only when it has text, so empty lines stay
            // empty.
            Action endPara = () =>
            {
                flushBytes();
                CloseTags(para, open, 0);
                string txt = para.ToString();
                if (align != null && txt.Length > 0) txt = "[" + align + "]" + txt + "[/" + align + "]";
                paras.Add(txt);
                para.Clear();
            };

            int p = 0, n = RTF.Length;
            // True only until the first token after '{', which is the one place where destination
            // words and \* are recognised.
            bool groupStart = false;
            while (p < n)
            {
                char ch = RTF[p];
                if (ch == '{')
                {
                    flushBytes();
                    stack.Push(st);
                    st = st.Copy();
                    // A nested group never starts in colour-table mode.
                    st.ColorTable = false;
                    groupStart = true;
                    p++;
                    continue;
                }
                if (ch == '}')
                {
                    flushBytes();
                    // An extra '}' with nothing on the stack leaves the current state as it is.
                    if (stack.Count > 0) st = stack.Pop();
                    groupStart = false;
                    p++;
                    continue;
                }
                if (ch == '\\' && p + 1 < n)
                {
                    char nx = RTF[p + 1];
                    // A backslash followed by a non-letter is a control symbol: two characters
                    // long, or four for \'hh. A \* at a group start marks the group ignorable, and
                    // a backslash before a line break acts as \par.
                    if (!char.IsLetter(nx))
                    {
                        p += 2;
                        if (nx == '\'' && p + 2 <= n)
                        {
                            int v;
                            if (int.TryParse(RTF.Substring(p, 2), NumberStyles.HexNumber, CultureInfo.InvariantCulture, out v))
                            {
                                if (skipChars > 0) skipChars--;
                                else if (!st.Skip) bytes.Add((byte)v);
                            }
                            p += 2;
                        }
                        else if (nx == '*') { if (groupStart) st.Skip = true; }
                        else if (nx == '\r' || nx == '\n') { if (!st.Skip) endPara(); }
                        else if (!st.Skip)
                        {
                            // Control symbols that produce text: \~ gives a non-breaking space, \_
                            // a non-breaking hyphen, and \\ \{ \} the literal character.
                            flushBytes();
                            if (nx == '~') EmitText(para, open, st, colors, "\u00A0");
                            else if (nx == '_') EmitText(para, open, st, colors, "\u2011");
                            else if (nx == '\\' || nx == '{' || nx == '}') EmitText(para, open, st, colors, nx.ToString());
                        }
                        groupStart = false;
                        continue;
                    }
                    // A control word is its letters, then an optional signed number, then one
                    // optional space that belongs to it. For example, '\fs20 Hi' gives word fs and
                    // num 20, and scanning resumes at 'H'.
                    int q = p + 1;
                    while (q < n && char.IsLetter(RTF[q])) q++;
                    string word = RTF.Substring(p + 1, q - p - 1);
                    int numStart = q;
                    if (q < n && RTF[q] == '-') q++;
                    while (q < n && char.IsDigit(RTF[q])) q++;
                    // A lone '-' is not a number. Without a number, num stays 0.
                    bool hasNum = q > numStart && !(q == numStart + 1 && RTF[numStart] == '-');
                    int num = 0;
                    if (hasNum) int.TryParse(RTF.Substring(numStart, q - numStart), NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, out num);
                    if (q < n && RTF[q] == ' ') q++;
                    p = q;

                    // \binN is followed by N characters of binary data, which are stepped over.
                    if (word == "bin" && hasNum) { p += Math.Max(0, num); groupStart = false; continue; }
                    // A listed destination at a group start skips the group; colortbl switches the
                    // group into colour-table mode instead.
                    if (groupStart && SkipDestinations.Contains(word)) st.Skip = true;
                    if (groupStart && word == "colortbl") st.ColorTable = true;
                    groupStart = false;
                    // In the colour table only the components matter, and each ';' stores the
                    // colour (see below). The leading ';' stores 0,0,0 as entry 0, keeping list
                    // positions equal to RTF colour indexes.
                    if (st.ColorTable)
                    {
                        if (word == "red") curColor[0] = num;
                        else if (word == "green") curColor[1] = num;
                        else if (word == "blue") curColor[2] = num;
                        continue;
                    }
                    if (word == "ansicpg" && hasNum) { enc = GetEncoding(num); continue; }
                    if (word == "uc") { st.Uc = Math.Max(0, num); continue; }
                    if (st.Skip) continue;

                    // Pending bytes are written out before the formatting changes.
                    flushBytes();
                    switch (word)
                    {
                        // \line and \sect also start a new markup line, since the markup has no
                        // soft line break.
                        case "par": case "sect": case "line": endPara(); break;
                        // Alignment persists across \par until \pard or another alignment word.
                        // Justified text is read as left.
                        case "pard": align = null; break;
                        case "qc": align = "c"; break;
                        case "qr": align = "r"; break;
                        case "ql": case "qj": align = null; break;
                        case "plain": st.B = st.I = st.U = st.S = false; st.Hl = 0; break;
                        // \b and \b1 turn bold on and \b0 turns it off. The same rule holds for
                        // italic, every underline variant and strike-through.
                        case "b": st.B = !hasNum || num != 0; break;
                        case "i": st.I = !hasNum || num != 0; break;
                        case "ulnone": st.U = false; break;
                        case "ul": case "uld": case "uldash": case "uldashd": case "uldashdd": case "uldb":
                        case "ulhwave": case "ulldash": case "ulth": case "ulw": case "ulwave":
                            st.U = !hasNum || num != 0; break;
                        case "strike": case "striked": st.S = !hasNum || num != 0; break;
                        // Stores the colour-table index, which EmitText maps to an [hN] tag.
                        case "highlight": st.Hl = num; break;
                        // [pb] goes straight into the line without touching the open tags.
                        case "page": para.Append("[pb]"); break;
                        case "tab": EmitText(para, open, st, colors, "\t"); break;
                        case "emdash": EmitText(para, open, st, colors, "\u2014"); break;
                        case "endash": EmitText(para, open, st, colors, "\u2013"); break;
                        case "emspace": case "enspace": case "qmspace": EmitText(para, open, st, colors, " "); break;
                        case "bullet": EmitText(para, open, st, colors, "\u2022"); break;
                        case "lquote": EmitText(para, open, st, colors, "\u2018"); break;
                        case "rquote": EmitText(para, open, st, colors, "\u2019"); break;
                        case "ldblquote": EmitText(para, open, st, colors, "\u201C"); break;
                        case "rdblquote": EmitText(para, open, st, colors, "\u201D"); break;
                        case "u":
                            EmitText(para, open, st, colors, ((char)(num < 0 ? num + 65536 : num)).ToString());
                            skipChars = st.Uc;
                            break;
                    }
                    continue;
                }
                // A plain character. Raw line breaks are not content in RTF.
                groupStart = false;
                p++;
                if (ch == '\r' || ch == '\n') continue;
                if (st.ColorTable)
                {
                    // Each ';' ends one colour-table entry.
                    if (ch == ';') { colors.Add(curColor); curColor = new int[3]; }
                    continue;
                }
                if (skipChars > 0) { skipChars--; continue; }
                if (st.Skip) continue;
                flushBytes();
                EmitText(para, open, st, colors, ch.ToString());
            }
            endPara();

            // The \par a RichTextBox writes after the last paragraph leaves an empty last entry.
            if (paras.Count > 1 && paras[paras.Count - 1].Length == 0) paras.RemoveAt(paras.Count - 1);
            return string.Join("\r\n", paras);
        }

        /// <summary>
        /// Falls back to ISO-8859-1 (code page 28591) when getting the requested code page throws.
        /// </summary>
        private static Encoding GetEncoding(int CodePage)
        {
            try { return Encoding.GetEncoding(CodePage); }
            catch (Exception) { return Encoding.GetEncoding(28591); }
        }

        /// <summary>
        /// Opens and closes tags so the open list matches the state, keeping them nested: a tag that
        /// must close takes every tag opened after it along, and those open again after.
        /// </summary>
        private static void EmitText(StringBuilder para, List<string> open, RtfState st, List<int[]> colors, string Text)
        {
            // Wanted tags come in a fixed order: b, i, u, s, then the highlight.
            var want = new List<string>();
            if (st.B) want.Add("b");
            if (st.I) want.Add("i");
            if (st.U) want.Add("u");
            if (st.S) want.Add("s");
            if (st.Hl > 0)
            {
                int idx = 0;
                // The index is looked up in the document's colour table. An index outside the
                // table, or a colour not in Highlights, gives a plain [h].
                if (st.Hl < colors.Count) idx = MarkupTokens.HighlightIndex(colors[st.Hl]);
                want.Add(idx > 0 ? "h" + idx : "h");
            }
            // keep is the longest prefix of open tags that are all still wanted. For example, open
            // [b, i] with only i wanted gives keep 0, so '[/i][/b]' is written and then '[i]'
            // reopens.
            int keep = 0;
            while (keep < open.Count && want.Contains(open[keep])) keep++;
            CloseTags(para, open, keep);
            foreach (string w in want)
                if (!open.Contains(w)) { para.Append('[').Append(w).Append(']'); open.Add(w); }
            para.Append(Text);
        }

        /// <summary>
        /// Closes open tags from the innermost one down to position Keep and removes them from the
        /// list. Keep 0 closes all of them.
        /// </summary>
        private static void CloseTags(StringBuilder para, List<string> open, int Keep)
        {
            for (int x = open.Count - 1; x >= Keep; x--)
            {
                para.Append("[/").Append(open[x]).Append(']');
                open.RemoveAt(x);
            }
        }

        #endregion

        #region Other conversions

        /// <summary>Removes the formatting and alignment tags, leaving the text, [pb] and raw blocks.</summary>
        public virtual string StripMarkupFormatting(string Markup)
        {
            if (string.IsNullOrEmpty(Markup)) return "";
            // [pb], [style] tags and raw-block wrappers are not in FormatTag, so they remain.
            // Matching ignores case.
            return MarkupTokens.FormatTag.Replace(Markup, "");
        }

        /// <summary>The text alone: formatting tags and page breaks removed.</summary>
        public virtual string MarkupToText(string Markup)
        {
            // [pb] is removed in any letter case.
            return Regex.Replace(StripMarkupFormatting(Markup), @"\[pb\]", "", RegexOptions.IgnoreCase);
        }

        public virtual string RtfToPlainText(string RTF, bool Option = false)
        {
            // Option is not used. The RTF goes through markup, so the same special-character
            // handling applies.
            return MarkupToText(RTFToMarkup(RTF));
        }

        public virtual string MarkupToHTMLExport(string Markup, bool EncodeText)
        {
            return clsMarkupToHTML.Convert(Markup, EncodeText);
        }

        public virtual string RtfToHTMLExport(string RTF, bool EncodeText)
        {
            // The RTF is read into markup first, then converted like any markup.
            return clsMarkupToHTML.Convert(RTFToMarkup(RTF), EncodeText);
        }

        /// <summary>Sets the space after every paragraph to Spacing twips.</summary>
        public virtual string SetParaSpacing(string RTF, int Spacing)
        {
            if (string.IsNullOrEmpty(RTF)) return RTF;
            // First removes every \saN and \sbN (space after and before) and a following space, so
            // existing values do not combine with the new one.
            string r = Regex.Replace(RTF, @"\\s[ab]-?\d+ ?", "");
            // Then adds \saN after each \pard that does not start a longer word such as
            // \pardirnatural. Spacing is in twips: 120 gives 6 points.
            return Regex.Replace(r, @"\\pard(?![a-z])", @"\pard\sa" + Spacing);
        }

        /// <summary>
        /// Turns the HTML tags the markup knows into markup: b/strong, i/em, u, s/strike/del, and
        /// line breaks for br and the ends of p, div, li and headings. Other tags stay.
        /// </summary>
        public virtual string ConvertKnownHTMLTagsToMarkup(string HTML)
        {
            if (string.IsNullOrEmpty(HTML)) return "";
            string r = HTML;
            // Each pattern needs whitespace or '>' right after the name, so <br> is not read as
            // <b> and <span> is not read as <s>. Attributes are dropped, and the slash carries
            // over: </strong> gives [/b].
            r = Regex.Replace(r, @"<(/?)(?:b|strong)(?:\s[^>]*)?>", "[$1b]", RegexOptions.IgnoreCase);
            r = Regex.Replace(r, @"<(/?)(?:i|em)(?:\s[^>]*)?>", "[$1i]", RegexOptions.IgnoreCase);
            r = Regex.Replace(r, @"<(/?)u(?:\s[^>]*)?>", "[$1u]", RegexOptions.IgnoreCase);
            r = Regex.Replace(r, @"<(/?)(?:s|strike|del)(?:\s[^>]*)?>", "[$1s]", RegexOptions.IgnoreCase);
            r = Regex.Replace(r, @"<br\s*/?>", "\r\n", RegexOptions.IgnoreCase);
            // Opening p, div and heading tags are not converted; only their ends break the line.
            r = Regex.Replace(r, @"</(?:p|div|li|h[1-6])\s*>", "\r\n", RegexOptions.IgnoreCase);
            return r;
        }

        /// <summary>
        /// HTML to markup: source line breaks count as spaces, known tags become markup, the other
        /// tags go and entities are decoded.
        /// </summary>
        public virtual string HTMLToMarkupNew(string HTML)
        {
            if (string.IsNullOrEmpty(HTML)) return "";
            // Order matters: comments go first, then script and style blocks along with their
            // content.
            string r = Regex.Replace(HTML, @"<!--.*?-->", "", RegexOptions.Singleline);
            r = Regex.Replace(r, @"<(script|style)[^>]*>.*?</\1\s*>", "", RegexOptions.Singleline | RegexOptions.IgnoreCase);
            // Whitespace collapses to one space before br and block ends become CRLF, so only
            // those tags start new lines.
            r = Regex.Replace(r, @"[\r\n\t ]+", " ");
            r = ConvertKnownHTMLTagsToMarkup(r);
            // Remaining tags are removed before entities are decoded, so an encoded &lt;b&gt; in
            // the text stays text instead of being taken for a tag.
            r = Regex.Replace(r, @"<[^>]*>", "");
            // Non-breaking spaces become ordinary spaces.
            r = WebUtility.HtmlDecode(r).Replace('\u00A0', ' ');
            // Spaces around each line break are removed.
            r = Regex.Replace(r, @" *\r\n *", "\r\n");
            // Leading and trailing spaces and line breaks go.
            return r.Trim(' ', '\r', '\n');
        }

        #endregion
    }

    /// <summary>Splits markup into text, tags, line ends and raw blocks.</summary>
    internal static class MarkupTokens
    {
        /// <summary>
        /// Text is plain text, Tag a bracket tag, Newline one line end, and Raw an rtf or htm
        /// block.
        /// </summary>
        internal enum Kind { Text, Tag, Newline, Raw }

        /// <summary>
        /// Text holds the plain text, the tag as written, the line break, or a raw block's
        /// contents. Name is the lower-case tag or raw-block name. Number holds the digits of [hN],
        /// and is 0 for [h].
        /// </summary>
        internal class Token
        {
            public Kind Kind;
            public string Text = "";
            public string Name = "";
            public bool Closing;
            public int Number;
            /// <summary>A raw block as written, wrappers included.</summary>
            public string Whole = "";
        }

        /// <summary>Highlight colours for [h1] to [h9]; [h] takes the first.</summary>
        internal static readonly int[][] Highlights =
        {
            new[] { 255, 255, 0 }, new[] { 0, 255, 0 }, new[] { 0, 255, 255 }, new[] { 255, 0, 255 },
            new[] { 255, 0, 0 }, new[] { 0, 0, 255 }, new[] { 192, 192, 192 }, new[] { 255, 165, 0 }, new[] { 255, 192, 203 }
        };

        /// <summary>
        /// Needs an exact RGB match and returns the 1-based [hN] number, or 0 when the colour is
        /// not in the table.
        /// </summary>
        internal static int HighlightIndex(int[] Colour)
        {
            for (int x = 0; x < Highlights.Length; x++)
                if (Highlights[x][0] == Colour[0] && Highlights[x][1] == Colour[1] && Highlights[x][2] == Colour[2]) return x + 1;
            return 0;
        }

        /// <summary>
        /// Matches b, i, u, s, c, r, l and highlight tags, opening or closing, with any digits
        /// after h.
        /// </summary>
        internal static readonly Regex FormatTag = new Regex(@"\[/?(?:b|i|u|s|c|r|l|h\d*)\]", RegexOptions.IgnoreCase);

        /// <summary>
        /// Three alternatives, tried in order: a bracket tag, a raw block, a line end. A raw
        /// block's name must be followed by whitespace or '&gt;', and the lazy match ends at the
        /// first closing wrapper with the same name. Singleline lets it span lines, so a raw block
        /// never splits a paragraph. CRLF is tried before CR or LF alone, so it counts as one line
        /// end.
        /// </summary>
        private static readonly Regex TokenRx = new Regex(
            @"(?<tag>\[(?<close>/?)(?:(?<name>b|i|u|s|c|r|l|h(?<num>\d*)|pb)|(?<name>style)(?:=\w+)?)\])" +
            @"|(?<raw><(?<rname>rtf|htm)(?=[\s>]).*?/\k<rname>>)" +
            @"|(?<nl>\r\n|\n|\r)",
            RegexOptions.IgnoreCase | RegexOptions.Singleline);

        internal static IEnumerable<Token> Tokenize(string Markup)
        {
            int pos = 0;
            foreach (Match m in TokenRx.Matches(Markup))
            {
                // Text between the previous match and this one becomes its own token.
                if (m.Index > pos) yield return new Token { Kind = Kind.Text, Text = Markup.Substring(pos, m.Index - pos) };
                pos = m.Index + m.Length;
                if (m.Groups["tag"].Success)
                {
                    // For [h3] the name group holds 'h3', which becomes name h with Number 3. [h]
                    // keeps Number 0.
                    string name = m.Groups["name"].Value.ToLowerInvariant();
                    int num = 0;
                    if (name.StartsWith("h") && name != "h")
                    {
                        int.TryParse(m.Groups["num"].Value, out num);
                        name = "h";
                    }
                    yield return new Token { Kind = Kind.Tag, Name = name, Closing = m.Groups["close"].Value == "/", Number = num, Text = m.Value };
                }
                else if (m.Groups["raw"].Success)
                {
                    string rname = m.Groups["rname"].Value.ToLowerInvariant();
                    // Strips the four-character opener ('<rtf' or '<htm') and the closing
                    // '/name>'. For example, '<htm <b>x</b> /htm>' leaves ' <b>x</b> ', whitespace
                    // kept; a '>' right after the name is dropped below.
                    string inner = m.Value.Substring(4, m.Length - 4 - rname.Length - 2);
                    if (inner.StartsWith(">")) inner = inner.Substring(1);
                    yield return new Token { Kind = Kind.Raw, Name = rname, Text = inner, Whole = m.Value };
                }
                else yield return new Token { Kind = Kind.Newline, Text = m.Value };
            }
            // Text after the last match, or the whole input when nothing matched.
            if (pos < Markup.Length) yield return new Token { Kind = Kind.Text, Text = Markup.Substring(pos) };
        }
    }
}
