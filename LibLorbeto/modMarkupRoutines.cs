using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text.RegularExpressions;

namespace LibLorbeto
{
    /// <summary>Tag edits the editor makes on markup in plain-text mode.</summary>
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class modMarkupRoutines
    {
        /// <summary>Removes the [c], [r] and [l] tags.</summary>
        public static string StripMarkupAlignment(clsRTF RTF, string Markup)
        {
            if (string.IsNullOrEmpty(Markup)) return "";
            return Regex.Replace(Markup, @"\[/?[crl]\]", "", RegexOptions.IgnoreCase);
        }

        /// <summary>Removes [h], [hN] and their closing tags.</summary>
        public static string StripMarkupHighlighting(clsRTF RTF, string Markup)
        {
            if (string.IsNullOrEmpty(Markup)) return "";
            return Regex.Replace(Markup, @"\[/?h\d*\]", "", RegexOptions.IgnoreCase);
        }

        /// <summary>Removes every OpenTag and CloseTag, ignoring case.</summary>
        public static string StripTags(clsRTF RTF, string Markup, string OpenTag, string CloseTag)
        {
            if (string.IsNullOrEmpty(Markup)) return "";
            string r = Regex.Replace(Markup, Regex.Escape(OpenTag), "", RegexOptions.IgnoreCase);
            return Regex.Replace(r, Regex.Escape(CloseTag), "", RegexOptions.IgnoreCase);
        }

        /// <summary>
        /// Tag is a closing tag such as "[/b]". Spaces and line breaks just inside the tag pair move
        /// outside it ("[b] word [/b]" gives " [b]word[/b] ") and empty pairs go.
        /// </summary>
        public static string TidyMarkupTagFormatting(clsRTF RTF, string Markup, string Tag)
        {
            if (string.IsNullOrEmpty(Markup) || string.IsNullOrEmpty(Tag) || !Tag.StartsWith("[/")) return Markup ?? "";
            string close = Regex.Escape(Tag);
            string open = Regex.Escape("[" + Tag.Substring(2));
            string r = Markup;
            r = Regex.Replace(r, "(\\s+)" + close, Tag + "$1", RegexOptions.IgnoreCase);
            r = Regex.Replace(r, open + "(\\s+)", "$1[" + Tag.Substring(2), RegexOptions.IgnoreCase);
            return Regex.Replace(r, open + close, "", RegexOptions.IgnoreCase);
        }
    }
}
