using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsAmazon
    {
        public void SeekOnAmazon(string SearchString, bool IsNotISBN, string AssociatesID) { throw new NotImplementedException(); }
    }
}
