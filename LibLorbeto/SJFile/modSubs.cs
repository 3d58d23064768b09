/*
 * Exposes one shared read-only value, the current platform's folder separator as a string, so
 * paths can be built by joining strings.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJFile
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class modSubs
    {
        /// <summary>This system's folder separator: \ on Windows, / elsewhere.</summary>
        public static readonly string SEPCHAR = System.IO.Path.DirectorySeparatorChar.ToString();
    }
}
