/*
 * Named string constants for the straight double quote and for the typographic single and double
 * quotes and dashes.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class ConstPublic
    {
        public const string ascii_DblQuote = "\"";
        public const string ascii_FancyLeftQuote = "\u2018";
        public const string ascii_FancyRightQuote = "\u2019";
        public const string ascii_FancyLeftQuoteDbl = "\u201C";
        public const string ascii_FancyRightQuoteDbl = "\u201D";
        /// <summary>
        /// The ascii_ and unicode_ dash constants hold the same characters, so either name yields
        /// identical text.
        /// </summary>
        public const string ascii_MDash = "\u2014";
        public const string ascii_NDash = "\u2013";
        public const string unicode_MDash = "\u2014";
        public const string unicode_NDash = "\u2013";
    }
}
