using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;
using System.Text.RegularExpressions;

namespace LibLorbeto
{
    public class clsHTML
    {
        /// <summary>Removes comments, script and style blocks and every tag; entities stay as they are.</summary>
        public virtual string StripHTMLF(string HTML)
        {
            if (string.IsNullOrEmpty(HTML)) return "";
            string r = Regex.Replace(HTML, @"<!--.*?-->", "", RegexOptions.Singleline);
            r = Regex.Replace(r, @"<(script|style)[^>]*>.*?</\1\s*>", "", RegexOptions.Singleline | RegexOptions.IgnoreCase);
            return Regex.Replace(r, @"<[^>]*>", "");
        }

        /// <summary>Plain text as HTML: &amp; &lt; &gt; and quotes as entities, characters above ASCII as numeric entities.</summary>
        public virtual string TextToHtmlConst(string Text)
        {
            if (string.IsNullOrEmpty(Text)) return "";
            var sb = new StringBuilder(Text.Length);
            foreach (char ch in Text)
            {
                switch (ch)
                {
                    case '&': sb.Append("&amp;"); break;
                    case '<': sb.Append("&lt;"); break;
                    case '>': sb.Append("&gt;"); break;
                    case '"': sb.Append("&quot;"); break;
                    default:
                        if (ch > 127) sb.Append("&#").Append((int)ch).Append(';'); else sb.Append(ch);
                        break;
                }
            }
            return sb.ToString();
        }
    }
}
