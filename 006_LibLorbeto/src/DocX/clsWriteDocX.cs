using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.DocX
{
    public class clsWriteDocX
    {
        public bool WriteMarkup(string Markup, string OutputFilename, string FontName = "", float FontSize = 0) { throw new NotImplementedException(); }
    }
}
