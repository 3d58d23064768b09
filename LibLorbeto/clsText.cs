using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;
using System.Text.RegularExpressions;

namespace LibLorbeto
{
    public class clsText
    {
        private const string CRLF = "\r\n";

        public virtual string AddDoubleQuotes(string Text) { return "\"" + Text + "\""; }

        /// <summary>Quotes a file name for a command line (clsFile passes a name that already holds a double quote unchanged).</summary>
        public virtual string AddQuotes(string Text) { return "\"" + Text + "\""; }

        public virtual string CRLF2LF(ref string Text) { return Text = (Text ?? "").Replace(CRLF, "\n"); }

        /// <summary>Every CR, LF or CRLF becomes one space.</summary>
        public virtual string CRLFToSpaces(string Text) { return Regex.Replace(Text ?? "", "\r\n|\r|\n", " "); }

        public virtual string CollectionToDelimitedString(clsCollection<int> Items, string Delimiter)
        {
            if (Items == null) return "";
            return string.Join(Delimiter, Items.Select(x => x.ToString()));
        }

        /// <summary>True when Word stands in Text with no letter, digit or underscore either side; case is ignored.</summary>
        public virtual bool ContainsWholeWord(string Text, string Word)
        {
            if (string.IsNullOrEmpty(Text) || string.IsNullOrEmpty(Word)) return false;
            return Regex.IsMatch(Text, @"(?<!\w)" + Regex.Escape(Word) + @"(?!\w)", RegexOptions.IgnoreCase);
        }

        /// <summary>Curly single and double quotes become straight ones.</summary>
        public virtual string ConvertFancyQuotes(string Text)
        {
            if (Text == null) return "";
            return Text.Replace('\u2018', '\'').Replace('\u2019', '\'').Replace('\u201C', '"').Replace('\u201D', '"');
        }

        /// <summary>Counts the non-overlapping occurrences of Find in Text.</summary>
        public virtual int CountStringInString(string Text, string Find, LibLorbeto.Compat.CompatStd.CompareMethod Compare)
        {
            if (string.IsNullOrEmpty(Text) || string.IsNullOrEmpty(Find)) return 0;
            var cmp = Compare == Compat.CompatStd.CompareMethod.Text ? StringComparison.CurrentCultureIgnoreCase : StringComparison.Ordinal;
            int count = 0, pos = Text.IndexOf(Find, cmp);
            while (pos >= 0)
            {
                count++;
                pos = Text.IndexOf(Find, pos + Find.Length, cmp);
            }
            return count;
        }

        /// <summary>Trims white space, line breaks and control characters from both ends.</summary>
        public virtual string EatJunkFromBothEnds(string Text)
        {
            if (Text == null) return "";
            int s = 0, e = Text.Length - 1;
            while (s <= e && (char.IsWhiteSpace(Text[s]) || char.IsControl(Text[s]))) s++;
            while (e >= s && (char.IsWhiteSpace(Text[e]) || char.IsControl(Text[e]))) e--;
            return Text.Substring(s, e - s + 1);
        }

        /// <summary>1-based position of the first of AnyOfChars in Text, or 0 when none is there.</summary>
        public virtual int FindFirst(string Text, string AnyOfChars)
        {
            if (string.IsNullOrEmpty(Text) || string.IsNullOrEmpty(AnyOfChars)) return 0;
            return Text.IndexOfAny(AnyOfChars.ToCharArray()) + 1;
        }

        /// <summary>Every place any of Words stands in Text (0-based Loc), in text order.</summary>
        public virtual clsCollection<clsTextMatch> GetWordLocations(string Text, clsCollection<string> Words, bool WholeWordsOnly)
        {
            var result = new clsCollection<clsTextMatch>();
            if (string.IsNullOrEmpty(Text) || Words == null) return result;
            var found = new List<clsTextMatch>();
            foreach (string w in Words)
            {
                if (string.IsNullOrEmpty(w)) continue;
                string pattern = WholeWordsOnly ? @"(?<!\w)" + Regex.Escape(w) + @"(?!\w)" : Regex.Escape(w);
                foreach (Match m in Regex.Matches(Text, pattern)) found.Add(new clsTextMatch(m.Index, m.Length));
            }
            foreach (var m in found.OrderBy(x => x.Loc).ThenByDescending(x => x.Len)) result.Add(m);
            return result;
        }

        /// <summary>The part after the last Marker; IncludeMarker keeps the marker in front. Without the marker, Text is returned.</summary>
        public virtual string KeepStringAfter(string Text, string Marker, bool IncludeMarker)
        {
            if (string.IsNullOrEmpty(Text) || string.IsNullOrEmpty(Marker)) return Text ?? "";
            int pos = Text.LastIndexOf(Marker, StringComparison.Ordinal);
            if (pos < 0) return Text;
            return Text.Substring(IncludeMarker ? pos : pos + Marker.Length);
        }

        /// <summary>"John Smith" gives "Smith, John"; a single name stays as it is.</summary>
        public virtual string NameToSurnameFirst(string Name)
        {
            if (string.IsNullOrEmpty(Name)) return "";
            string n = Name.Trim();
            int pos = n.LastIndexOf(' ');
            if (pos < 0) return n;
            return n.Substring(pos + 1) + ", " + n.Substring(0, pos).Trim();
        }

        public virtual string RemoveAll(string Text, string[] ToRemove)
        {
            if (string.IsNullOrEmpty(Text)) return "";
            foreach (string s in ToRemove ?? new string[0])
                if (!string.IsNullOrEmpty(s)) Text = Text.Replace(s, "");
            return Text;
        }

        /// <summary>Removes every punctuation and symbol character.</summary>
        public virtual string RemoveAllPunctuation(string Text)
        {
            if (string.IsNullOrEmpty(Text)) return "";
            var sb = new StringBuilder(Text.Length);
            foreach (char ch in Text) if (!char.IsPunctuation(ch) && !char.IsSymbol(ch)) sb.Append(ch);
            return sb.ToString();
        }

        /// <summary>Like RemoveAllPunctuation, but apostrophes and hyphens inside a word stay ("don't", "well-known").</summary>
        public virtual string RemoveAllPunctuationNEW(string Text)
        {
            if (string.IsNullOrEmpty(Text)) return "";
            var sb = new StringBuilder(Text.Length);
            for (int x = 0; x < Text.Length; x++)
            {
                char ch = Text[x];
                bool inWord = x > 0 && x < Text.Length - 1 && char.IsLetterOrDigit(Text[x - 1]) && char.IsLetterOrDigit(Text[x + 1]);
                if ((ch == '\'' || ch == '-') && inWord) sb.Append(ch);
                else if (!char.IsPunctuation(ch) && !char.IsSymbol(ch)) sb.Append(ch);
            }
            return sb.ToString();
        }

        public virtual string RemoveAllSpaces(string Text) { return (Text ?? "").Replace(" ", ""); }

        public virtual string RemoveCRLFFromEndF(string Text) { return (Text ?? "").TrimEnd('\r', '\n'); }

        public virtual string RemoveCRLFFromStartF(string Text) { return (Text ?? "").TrimStart('\r', '\n'); }

        /// <summary>Runs of empty lines (CRLF CRLF ...) become one line break.</summary>
        public virtual string RemoveDblCRLF(string Text) { return Regex.Replace(Text ?? "", "(\r\n){2,}", CRLF); }

        public virtual string RemoveDblLF(string Text) { return Regex.Replace(Text ?? "", "\n{2,}", "\n"); }

        public virtual string RemoveDblSpaces(string Text) { return Regex.Replace(Text ?? "", " {2,}", " "); }

        /// <summary>Two or more line breaks in a row (CRLF or LF) become one.</summary>
        public virtual string RemoveDoubleLineFeeds(string Text) { return Regex.Replace(Text ?? "", "(\r?\n){2,}", CRLF); }

        public virtual string RemoveLFFromEndF(string Text) { return (Text ?? "").TrimEnd('\r', '\n'); }

        /// <summary>Keeps letters and digits, and spaces or punctuation when asked.</summary>
        public virtual string RemoveNonAlphaNumericF(string Text, bool KeepSpaces, bool KeepPunctuation)
        {
            if (string.IsNullOrEmpty(Text)) return "";
            var sb = new StringBuilder(Text.Length);
            foreach (char ch in Text)
                if (char.IsLetterOrDigit(ch) || (KeepSpaces && ch == ' ') || (KeepPunctuation && char.IsPunctuation(ch))) sb.Append(ch);
            return sb.ToString();
        }

        /// <summary>Keeps letters, digits and the characters in KeepChars.</summary>
        public virtual string RemoveNonAlphaNumericF(string Text, string KeepChars)
        {
            if (string.IsNullOrEmpty(Text)) return "";
            var sb = new StringBuilder(Text.Length);
            foreach (char ch in Text)
                if (char.IsLetterOrDigit(ch) || (KeepChars ?? "").IndexOf(ch) >= 0) sb.Append(ch);
            return sb.ToString();
        }

        /// <summary>Removes one pair of enclosing quotes (double or single) after trimming.</summary>
        public virtual string RemoveQuotes(string Text)
        {
            string t = (Text ?? "").Trim();
            if (t.Length >= 2 && ((t[0] == '"' && t[t.Length - 1] == '"') || (t[0] == '\'' && t[t.Length - 1] == '\'')))
                return t.Substring(1, t.Length - 2);
            return t;
        }

        /// <summary>The 1st, 3rd, 5th ... Marker become OpenReplacement and the others CloseReplacement.</summary>
        public virtual string ReplaceAlternatingMarkers(string Text, string Marker, string OpenReplacement, string CloseReplacement)
        {
            if (string.IsNullOrEmpty(Text) || string.IsNullOrEmpty(Marker)) return Text ?? "";
            var sb = new StringBuilder();
            bool opening = true;
            int pos = 0, idx;
            while ((idx = Text.IndexOf(Marker, pos, StringComparison.Ordinal)) >= 0)
            {
                sb.Append(Text, pos, idx - pos).Append(opening ? OpenReplacement : CloseReplacement);
                opening = !opening;
                pos = idx + Marker.Length;
            }
            return sb.Append(Text.Substring(pos)).ToString();
        }

        /// <summary>First letter upper case, the rest lower case.</summary>
        public virtual string SentenceCase(string Text)
        {
            if (string.IsNullOrEmpty(Text)) return "";
            return Text.Substring(0, 1).ToUpper() + Text.Substring(1).ToLower();
        }

        /// <summary>Splits on Delimiter; IgnoreCase matches the delimiter in any case.</summary>
        public virtual string[] Split(string Text, string Delimiter, bool IgnoreCase)
        {
            if (string.IsNullOrEmpty(Text)) return new string[] { "" };
            if (string.IsNullOrEmpty(Delimiter)) return new[] { Text };
            return Regex.Split(Text, Regex.Escape(Delimiter), IgnoreCase ? RegexOptions.IgnoreCase : RegexOptions.None);
        }

        public virtual bool StringContains(string Text, string Find)
        {
            if (Text == null || Find == null) return false;
            return Text.IndexOf(Find, StringComparison.OrdinalIgnoreCase) >= 0;
        }

        /// <summary>Equal ignoring case.</summary>
        public virtual bool StringsEqual(string String1, string String2)
        {
            return string.Equals(String1 ?? "", String2 ?? "", StringComparison.CurrentCultureIgnoreCase);
        }

        public virtual string StripCRLF(string Text) { return (Text ?? "").Replace("\r", "").Replace("\n", ""); }

        public virtual string StripCRLFFromEnd(string Text) { return (Text ?? "").TrimEnd('\r', '\n'); }

        public virtual string StripDblQuotes(string Text) { return (Text ?? "").Replace("\"", ""); }

        /// <summary>Splits into lines; with the LF delimiter a CR left at a line end goes too. RemoveEmpty drops empty lines.</summary>
        public virtual string[] TextStringToArray(string Text, string Delimiter = "\n", bool RemoveEmpty = false)
        {
            if (Text == null) return new string[0];
            string[] parts = Text.Split(new[] { Delimiter }, RemoveEmpty ? StringSplitOptions.RemoveEmptyEntries : StringSplitOptions.None);
            if (Delimiter == "\n")
                for (int x = 0; x < parts.Length; x++) parts[x] = parts[x].TrimEnd('\r');
            if (RemoveEmpty) parts = parts.Where(x => x.Length > 0).ToArray();
            return parts;
        }

        /// <summary>Cuts the text at the first null character.</summary>
        public virtual string TrimNull(string Text)
        {
            if (Text == null) return "";
            int pos = Text.IndexOf('\0');
            return pos >= 0 ? Text.Substring(0, pos) : Text;
        }

        /// <summary>
        /// Counts words: runs of characters between white space and dashes that hold a letter or
        /// digit. ExcludeComments leaves out text between /* and */. HyphenatedEqualsOneWord counts
        /// "well-known" once; otherwise the parts count apart.
        /// </summary>
        public virtual int Wordcount(string Text, bool ExcludeComments, bool HyphenatedEqualsOneWord = false)
        {
            if (string.IsNullOrEmpty(Text)) return 0;
            if (ExcludeComments) Text = Regex.Replace(Text, @"/\*.*?(\*/|$)", " ", RegexOptions.Singleline);
            string separators = HyphenatedEqualsOneWord ? @"[\s\u2013\u2014]+" : @"[\s\-\u2013\u2014]+";
            int count = 0;
            foreach (string w in Regex.Split(Text, separators))
                if (w.Any(char.IsLetterOrDigit)) count++;
            return count;
        }
    }
}
