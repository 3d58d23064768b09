using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsRTF
    {
        public virtual string DebugPath { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public virtual string ConvertKnownHTMLTagsToMarkup(string HTML) { throw new NotImplementedException(); }
        public virtual string HTMLToMarkupNew(string HTML) { throw new NotImplementedException(); }
        public virtual string MarkupToHTMLExport(string Markup, bool Option) { throw new NotImplementedException(); }
        public virtual string MarkupToRTF(string Markup, LibLorbeto.RTB.Font DefaultFont = null, bool Option = false) { throw new NotImplementedException(); }
        public virtual string MarkupToText(string Markup) { throw new NotImplementedException(); }
        public virtual string RTFToMarkup(string RTF) { throw new NotImplementedException(); }
        public virtual string RtfToHTMLExport(string RTF, bool Option) { throw new NotImplementedException(); }
        public virtual string RtfToPlainText(string RTF, bool Option = false) { throw new NotImplementedException(); }
        public virtual string SetParaSpacing(string RTF, int Spacing) { throw new NotImplementedException(); }
        public virtual string StripMarkupFormatting(string Markup) { throw new NotImplementedException(); }
    }
}
