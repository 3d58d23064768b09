using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsFileType
    {
        public clsFileType(string Filename) { }
        public clsFileType() { }
        public bool LoadContent() { throw new NotImplementedException(); }
        public void ReadFileDetails(string Filename) { throw new NotImplementedException(); }
        public DateTime dFileModDate;
        public long lFileSize;
        public byte[] strContent;
        public string strFileWithPath;
        public string strFilenameOnly;
    }
}
