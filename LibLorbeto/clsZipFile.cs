using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    /// <summary>The older name of SJZip.clsZipFile.</summary>
    public class clsZipFile : SJZip.clsZipFile
    {
    }
}
