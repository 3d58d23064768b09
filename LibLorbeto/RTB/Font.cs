/*
 * Immutable name and size pair. Both values are set only by the constructor and can be read only
 * inside this library, because the getters are internal.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.RTB
{
    /// <summary>The font MarkupToRTF writes as the document's default.</summary>
    public class Font
    {
        public Font(string Name, float Size)
        {
            this.Name = Name;
            this.Size = Size;
        }

        internal string Name { get; }
        internal float Size { get; }
    }
}
