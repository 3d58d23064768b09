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
        /// <summary>
        /// Moves each of R, G and B by Amount towards mid-grey: a light colour gets darker and a
        /// dark one lighter, so the result stands slightly apart from the original.
        /// </summary>
        public static System.Drawing.Color DimOrBrighten(System.Drawing.Color Colour, int Amount)
        {
            int Shift = Colour.GetBrightness() >= 0.5f ? -Amount : Amount;
            return System.Drawing.Color.FromArgb(Colour.A, Clamp(Colour.R + Shift), Clamp(Colour.G + Shift), Clamp(Colour.B + Shift));
        }

        private static int Clamp(int Value)
        {
            return Math.Max(0, Math.Min(255, Value));
        }
    }
}
