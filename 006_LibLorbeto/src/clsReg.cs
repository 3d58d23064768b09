using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsReg
    {
        public bool PassedReg(string Product, string RegName, string RegSerial) { throw new NotImplementedException(); }
    }
}
