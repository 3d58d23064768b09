using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJFind
{
    public enum SearchDirection
    {
        Up,
        Down,
        Forward,
        Backward,
        eForwards,
        eBackwards,
        sdForwards,
        sdBackwards,
        FindNext,
        Previous
    }
}
