using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJSpell
{
    public class clsDict
    {
        public bool Active { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public string Filename { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
    }
}
