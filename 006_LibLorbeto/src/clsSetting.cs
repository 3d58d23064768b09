using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsSetting
    {
        public string Key { get { throw new NotImplementedException(); } }
        public object Value { get { throw new NotImplementedException(); } }
    }
}
