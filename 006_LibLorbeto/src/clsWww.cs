using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsWww
    {
        public void WebSiteVisit(string URL) { throw new NotImplementedException(); }
        public void VisitLorbetoCom(string Page) { throw new NotImplementedException(); }
        public void VisitLorbetoComAu(string Page) { throw new NotImplementedException(); }
        public string GenDetailsLink(string ProgName, bool Beta) { throw new NotImplementedException(); }
        public string GenVersionLink(string ProgName, bool Beta) { throw new NotImplementedException(); }
    }
}
