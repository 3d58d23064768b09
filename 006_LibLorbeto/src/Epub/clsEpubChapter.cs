using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.Epub
{
    public class clsEpubChapter
    {
        public bool NarrativeContent { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
    }
}
