/*
 * Declares an empty public class with no members or behaviour.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJFind
{
    public class clsMatch
    {
    }
}
