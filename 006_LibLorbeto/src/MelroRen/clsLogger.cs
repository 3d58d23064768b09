using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.MelroRen
{
    public class clsLogger
    {
        public void Log(string Message) { throw new NotImplementedException(); }
    }
}
