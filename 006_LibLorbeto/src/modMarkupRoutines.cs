using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class modMarkupRoutines
    {
        public static string StripMarkupAlignment(clsRTF RTF, string Markup) { throw new NotImplementedException(); }
        public static string StripMarkupHighlighting(clsRTF RTF, string Markup) { throw new NotImplementedException(); }
        public static string StripTags(clsRTF RTF, string Markup, string OpenTag, string CloseTag) { throw new NotImplementedException(); }
        public static string TidyMarkupTagFormatting(clsRTF RTF, string Markup, string Tag) { throw new NotImplementedException(); }
    }
}
