using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.XMLClasses
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class modDateTime
    {
        public static string DateToStringNoTime(DateTime Value) { throw new NotImplementedException(); }
        public static string DecimalSeparator { get { throw new NotImplementedException(); } }
    }
}
