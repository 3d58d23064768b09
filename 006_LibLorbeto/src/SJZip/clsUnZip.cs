using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJZip
{
    public class clsUnZip
    {
        public clsUnZip(string ZipFile) { }
        public bool UnPackAll(string OutputFolder) { throw new NotImplementedException(); }
    }
}
