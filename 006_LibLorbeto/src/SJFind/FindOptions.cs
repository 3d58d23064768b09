using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJFind
{
    public class FindOptions
    {
        public void CopyFrom(FindOptions Source) { throw new NotImplementedException(); }
        public SearchDirection Direction { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public FindType FindType { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public string EnteredSearchString { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public string SearchStringParsed { get { throw new NotImplementedException(); } }
        public string ReplaceWith { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public bool Sensitive { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public bool UseRegex { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public bool WholeWord { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
    }
}
