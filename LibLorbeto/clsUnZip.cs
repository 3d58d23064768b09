/*
 * Lets code in LibLorbeto use the name clsUnZip while all behaviour comes from SJZip.clsUnZip.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    /// <summary>The older name of SJZip.clsUnZip.</summary>
    public class clsUnZip : SJZip.clsUnZip
    {
        /// <summary>
        /// ZipFile goes unchanged to the base constructor.
        /// </summary>
        public clsUnZip(string ZipFile) : base(ZipFile) { }
    }
}
