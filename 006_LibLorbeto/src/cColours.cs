using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public static class cColours
    {
        public static readonly System.Drawing.Color DarkGreenInk = System.Drawing.Color.DarkGreen;
        public static readonly System.Drawing.Color DarkRedInk = System.Drawing.Color.DarkRed;
        public static readonly System.Drawing.Color GreyInk = System.Drawing.Color.Gray;
        public static readonly System.Drawing.Color RedInk = System.Drawing.Color.Red;
        public static System.Drawing.Color DimOrBrighten(System.Drawing.Color Colour, int Amount) { throw new NotImplementedException(); }
    }
}
