/*
 * Holds one clsOSInfo instance that any code can reach through modRootGlobals.cOSInfo.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class modRootGlobals
    {
        /// <summary>
        /// The field is public and not readonly, so any code can replace the shared instance.
        /// </summary>
        public static clsOSInfo cOSInfo = new clsOSInfo();
    }
}
