using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsOSInfo
    {
        public bool IsXPorGreater() { throw new NotImplementedException(); }
        public string fOSName() { throw new NotImplementedException(); }
        public bool IsWine { get { throw new NotImplementedException(); } }
        public string NotWindowsOSString { get { throw new NotImplementedException(); } }
    }
}
