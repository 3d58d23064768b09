using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.XMLClasses
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class modDateTime
    {
        /// <summary>The same day always gives the same text whatever the culture, e.g. "2024-03-09".</summary>
        public static string DateToStringNoTime(DateTime Value) { return Value.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture); }
        public static string DecimalSeparator { get { return CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator; } }
    }
}
