using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsDecrypt
    {
        public string DecryptWithUnwrap(string Data) { throw new NotImplementedException(); }
        public string DecryptWithUnwrapW(string Data) { throw new NotImplementedException(); }
    }
}
