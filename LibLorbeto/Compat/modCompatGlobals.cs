/*
 * An empty VB-style module in the compat namespace; it declares no members.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.Compat
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class modCompatGlobals
    {
    }
}
