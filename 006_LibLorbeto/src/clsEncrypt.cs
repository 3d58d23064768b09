using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsEncrypt
    {
        public string EncryptThenWrap(string Data) { throw new NotImplementedException(); }
    }
}
