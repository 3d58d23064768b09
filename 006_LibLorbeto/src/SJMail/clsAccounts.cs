using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJMail
{
    public class clsAccounts
    {
        public clsAccounts(string DataPath) { }
        public void LoadAccounts() { throw new NotImplementedException(); }
        public LibLorbeto.clsCollection<clsServer> Servers { get { throw new NotImplementedException(); } }
        public void AddReplace(clsServer Server) { throw new NotImplementedException(); }
        public void SaveServers() { throw new NotImplementedException(); }
    }
}
