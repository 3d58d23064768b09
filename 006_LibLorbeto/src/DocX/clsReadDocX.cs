using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.DocX
{
    public class clsReadDocX
    {
        public string ReadFileToMarkup(string Filename) { throw new NotImplementedException(); }
    }
}
