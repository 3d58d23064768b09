using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJMail
{
    public class clsSendMailDotNet
    {
        public bool SendMail(string Server, string Port, bool UseSSL, string Username, string Password, string FromName, string FromAddress, string ToName, string ToAddress, string Subject, string Body, LibLorbeto.clsCollection<string> Attachments) { throw new NotImplementedException(); }
    }
}
