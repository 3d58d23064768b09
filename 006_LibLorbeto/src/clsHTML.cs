using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsHTML
    {
        public virtual string StripHTMLF(string HTML) { throw new NotImplementedException(); }
        public virtual string TextToHtmlConst(string Text) { throw new NotImplementedException(); }
    }
}
