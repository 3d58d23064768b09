using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJZip
{
    public class clsUnzipToString
    {
        public string UnzipToString(string ZipFile, string FileInZip) { throw new NotImplementedException(); }
    }
}
