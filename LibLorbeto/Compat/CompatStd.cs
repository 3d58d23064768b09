/*
 * Thin static wrappers that forward VB-style string, date and conversion calls to the
 * Microsoft.VisualBasic Strings, Information and Conversion modules, casting the local
 * CompareMethod to the library's own enum. SplitSJ is the one method with logic of its own: it
 * splits through the same library and can put each matched delimiter back onto the part that
 * follows it.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.Compat
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class CompatStd
    {
        /// <summary>
        /// Values 0 and 1 match Microsoft.VisualBasic.CompareMethod's Binary and Text, so the casts
        /// below carry them across unchanged; the vb-prefixed names are aliases of the same two
        /// values.
        /// </summary>
        public enum CompareMethod { Binary = 0, Text = 1, vbBinaryCompare = 0, vbTextCompare = 1 }
        public static string Chr(int CharCode) { return Microsoft.VisualBasic.Strings.Chr(CharCode).ToString(); }
        public static string Format(object Expression, string Style = "") { return Microsoft.VisualBasic.Strings.Format(Expression, Style); }
        /// <summary>
        /// Positions are 1-based and 0 means not found, as in the library's InStr.
        /// </summary>
        public static int Instr(string String1, string String2, CompareMethod Compare = CompareMethod.Binary) { return Microsoft.VisualBasic.Strings.InStr(String1, String2, (Microsoft.VisualBasic.CompareMethod)Compare); }
        public static int Instr(int Start, string String1, string String2, CompareMethod Compare = CompareMethod.Binary) { return Microsoft.VisualBasic.Strings.InStr(Start, String1, String2, (Microsoft.VisualBasic.CompareMethod)Compare); }
        public static bool IsDate(object Expression) { return Microsoft.VisualBasic.Information.IsDate(Expression); }
        public static bool IsNullOrWhiteSpace(string Value) { return string.IsNullOrWhiteSpace(Value); }
        public static int Len(string Expression) { return Microsoft.VisualBasic.Strings.Len(Expression); }
        public static DateTime Now { get { return DateTime.Now; } }
        /// <summary>
        /// Count -1 replaces every match; Start is 1-based.
        /// </summary>
        public static string Replace(string Expression, string Find, string Replacement, int Start = 1, int Count = -1, CompareMethod Compare = CompareMethod.Binary) { return Microsoft.VisualBasic.Strings.Replace(Expression, Find, Replacement, Start, Count, (Microsoft.VisualBasic.CompareMethod)Compare); }
        public static string Space(int Number) { return Microsoft.VisualBasic.Strings.Space(Number); }
        public static string[] Split(string Expression, string Delimiter = " ", int Limit = -1, CompareMethod Compare = CompareMethod.Binary) { return Microsoft.VisualBasic.Strings.Split(Expression, Delimiter, Limit, (Microsoft.VisualBasic.CompareMethod)Compare); }
        /// <summary>
        /// Splits at every Delimiter, comparing as text when IgnoreCase; with KeepDelimiter each part
        /// after the first starts with the delimiter found there.
        /// </summary>
        public static string[] SplitSJ(string Expression, string Delimiter, bool KeepDelimiter, bool IgnoreCase)
        {
            string[] Parts = Microsoft.VisualBasic.Strings.Split(Expression, Delimiter, -1, IgnoreCase ? Microsoft.VisualBasic.CompareMethod.Text : Microsoft.VisualBasic.CompareMethod.Binary);
            if (KeepDelimiter && !string.IsNullOrEmpty(Delimiter))
            {
                // Pos tracks where in Expression the delimiter before part i begins; the first one
                // starts right after part 0.
                int Pos = Parts[0].Length;
                for (int i = 1; i < Parts.Length; i++)
                {
                    // The delimiter is copied from Expression, so with IgnoreCase it keeps its own
                    // casing: "aXbxc" split on "x" gives a, b, c, then Pos 1 yields "X" and Pos 3
                    // yields "x", ending as a, Xb, xc.
                    string Found = Expression.Substring(Pos, Delimiter.Length);
                    // Uses the part's length before the prefix is added on the next line, so these
                    // two steps cannot swap.
                    Pos += Delimiter.Length + Parts[i].Length;
                    Parts[i] = Found + Parts[i];
                }
            }
            return Parts;
        }
        public static string Trim(string Str) { return Microsoft.VisualBasic.Strings.Trim(Str); }
        public static double Val(string Expression) { return Microsoft.VisualBasic.Conversion.Val(Expression); }
    }
}
