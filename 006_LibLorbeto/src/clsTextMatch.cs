using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsTextMatch
    {
        public int Loc { get { throw new NotImplementedException(); } }
        public int Len { get { throw new NotImplementedException(); } }
    }
}
