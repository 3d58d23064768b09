using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsHttp
    {
        public bool SubmitPOST(string URL, string PostData) { throw new NotImplementedException(); }
    }
}
