using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJFile
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class modSubs
    {
        public const string SEPCHAR = "\\";
    }
}
