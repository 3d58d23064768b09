using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.RTB
{
    public class Font
    {
        public Font(string Name, float Size) { }
    }
}
