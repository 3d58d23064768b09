using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsLog
    {
        public void AddAction(Exception ex, MethodBase Method) { throw new NotImplementedException(); }
        public void AddAction(string Message) { throw new NotImplementedException(); }
        public void AddAction(string Message, MethodBase Method) { throw new NotImplementedException(); }
        public void AddAction(string Message, bool Option) { throw new NotImplementedException(); }
        public void AddAction(Microsoft.VisualBasic.ErrObject Err, MethodBase Method) { throw new NotImplementedException(); }
        public void Add(string Message) { throw new NotImplementedException(); }
        public void AddDebug(string Message) { throw new NotImplementedException(); }
        public void AddError(string Message, MethodBase Method) { throw new NotImplementedException(); }
        public void AddIfTrue(bool Condition, string Message) { throw new NotImplementedException(); }
        public void AddWarning(string Message, MethodBase Method = null) { throw new NotImplementedException(); }
        public void LogEvent(string Message) { throw new NotImplementedException(); }
        public void OverrideLogFilename(string Filename) { throw new NotImplementedException(); }
        public void WriteActionsToLog() { throw new NotImplementedException(); }
        public string EntireLog(string Separator) { throw new NotImplementedException(); }
        public string CurrentLogFilename { get { throw new NotImplementedException(); } }
        public string GetLatest { get { throw new NotImplementedException(); } }
        public delegate void CriticalEventHandler(string Message);
        public event CriticalEventHandler Critical;
    }
}
