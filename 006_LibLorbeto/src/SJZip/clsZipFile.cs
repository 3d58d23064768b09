using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJZip
{
    public class clsZipFile
    {
        public bool Zip(string ZipFile, string FileToAdd, string BaseFolder) { throw new NotImplementedException(); }
    }
}
