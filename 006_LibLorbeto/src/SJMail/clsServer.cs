using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJMail
{
    public class clsServer
    {
        public string Title { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public string Address { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public int Port { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public string Username { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public string Password { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public bool SSLRqd { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public bool AuthorisationRqd { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public bool DeleteOnRetrieve { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
        public bool StopAtLast { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
    }
}
