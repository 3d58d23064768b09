using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJZip
{
    public class clsList
    {
        public LibLorbeto.clsCollection<string> ListFilesInZip(string ZipFile) { throw new NotImplementedException(); }
    }
}
