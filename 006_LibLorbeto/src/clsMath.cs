using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsMath
    {
        public bool IsOdd(int Number) { throw new NotImplementedException(); }
    }
}
