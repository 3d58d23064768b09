/*
 * Derives from clsBaseKey adding nothing; RecordName goes to the base, which names the record's
 * tags.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.XMLKey
{
    public class clsBaseKeyWithArrays : clsBaseKey
    {
        public clsBaseKeyWithArrays(string RecordName) : base(RecordName) { }
    }
}
