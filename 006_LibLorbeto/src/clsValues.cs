using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsValues
    {
        public NamedValues<string> Value { get { throw new NotImplementedException(); } }
        public bool CreateFromXML(string XML, bool Option) { throw new NotImplementedException(); }
        public string DataAsXML() { throw new NotImplementedException(); }
    }
}
