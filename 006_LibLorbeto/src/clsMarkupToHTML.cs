using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsMarkupToHTML
    {
        public string MarkupToHTMLExport(string Markup, bool Option) { throw new NotImplementedException(); }
    }
}
