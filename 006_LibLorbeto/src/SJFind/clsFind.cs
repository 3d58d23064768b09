using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJFind
{
    public class clsFind
    {
        public FindOptions CurrentFind { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public void SetupSearch(FindOptions Options, bool Option = false) { throw new NotImplementedException(); }
        public void SetText(string Text) { throw new NotImplementedException(); }
        public void SetStartFrom(int Position) { throw new NotImplementedException(); }
        public int Find(bool Option) { throw new NotImplementedException(); }
        public int LastMatchLocation { get { throw new NotImplementedException(); } }
        public string MatchValue { get { throw new NotImplementedException(); } }
    }
}
