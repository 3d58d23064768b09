using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    /// <summary>One place in a text: 0-based start and length.</summary>
    public class clsTextMatch
    {
        public clsTextMatch(int Loc, int Len)
        {
            this.Loc = Loc;
            this.Len = Len;
        }

        public int Loc { get; }
        public int Len { get; }
    }
}
