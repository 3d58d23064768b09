using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsInternet
    {
        public delegate void ProgressEventHandler(string Message, InternetState State);
        public event ProgressEventHandler Progress;
        public bool Busy { get { throw new NotImplementedException(); } }
        public bool DownloadFile(string URL, string LocalFile) { throw new NotImplementedException(); }
        public void DownloadFileAsync(string URL, string LocalFile) { throw new NotImplementedException(); }
    }
}
