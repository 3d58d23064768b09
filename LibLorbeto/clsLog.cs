using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Text;

namespace LibLorbeto
{
    /// <summary>
    /// The program's log: every entry is kept in memory and appended to a log file. Entries wait
    /// in a pending list until WriteActionsToLog, an error entry, a full list or the end of the
    /// process writes them; a failed write keeps them pending. No member ever throws: logging sits
    /// on every error path.
    /// </summary>
    public class clsLog
    {
        private readonly List<string> colEntries = new List<string>();
        private readonly List<string> colPending = new List<string>();
        private readonly object LockObj = new object();
        private string mvarLogFilename;
        private const int MaxPending = 20;

        public delegate void CriticalEventHandler(string Message);
        /// <summary>Raised for errors the user must see (AddError).</summary>
        public event CriticalEventHandler Critical;

        public clsLog()
        {
            try
            {
                string AppName = Path.GetFileNameWithoutExtension(AppDomain.CurrentDomain.FriendlyName);
                mvarLogFilename = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), AppName, "Log.txt");
            }
            catch
            {
                mvarLogFilename = Path.Combine(Path.GetTempPath(), "Log.txt");
            }
            try
            {
                AppDomain.CurrentDomain.ProcessExit += (s, e) => WriteActionsToLog();
            }
            catch
            {
            }
        }

        public string CurrentLogFilename
        {
            get { return mvarLogFilename; }
        }

        /// <summary>The most recent entry without its time stamp ("" when the log is empty).</summary>
        public string GetLatest
        {
            get
            {
                lock (LockObj)
                {
                    if (colEntries.Count == 0) return "";
                    string s = colEntries[colEntries.Count - 1];
                    int i = s.IndexOf('\t');
                    return i >= 0 ? s.Substring(i + 1) : s;
                }
            }
        }

        /// <summary>Later entries go to this file; nothing written so far is moved.</summary>
        public void OverrideLogFilename(string Filename)
        {
            if (!string.IsNullOrEmpty(Filename)) mvarLogFilename = Filename;
        }

        public void AddAction(string Message)
        {
            Store(Message, false);
        }

        /// <summary>WriteNow writes the entry (and all pending ones) to the file at once.</summary>
        public void AddAction(string Message, bool WriteNow)
        {
            Store(Message, WriteNow);
        }

        public void AddAction(string Message, MethodBase Method)
        {
            Store(Message + MethodText(Method), false);
        }

        public void AddAction(Exception ex, MethodBase Method)
        {
            string s;
            try
            {
                s = "ERROR: " + (ex == null ? "(no exception)" : ex.GetType().Name + ": " + ex.Message) + MethodText(Method);
                if (ex != null && ex.StackTrace != null) s += Environment.NewLine + ex.StackTrace;
            }
            catch
            {
                s = "ERROR";
            }
            Store(s, true);
        }

        public void AddAction(Microsoft.VisualBasic.ErrObject Err, MethodBase Method)
        {
            string s;
            try
            {
                s = "ERROR " + Err.Number + ": " + Err.Description + MethodText(Method);
            }
            catch
            {
                s = "ERROR";
            }
            Store(s, true);
        }

        public void Add(string Message)
        {
            Store(Message, false);
        }

        public void AddDebug(string Message)
        {
            Store("DEBUG: " + Message, false);
        }

        public void AddWarning(string Message, MethodBase Method = null)
        {
            Store("WARNING: " + Message + MethodText(Method), false);
        }

        public void AddIfTrue(bool Condition, string Message)
        {
            if (Condition) Store(Message, false);
        }

        /// <summary>Logs the error, writes the log and raises Critical so the user sees it.</summary>
        public void AddError(string Message, MethodBase Method)
        {
            string s = "ERROR: " + Message + MethodText(Method);
            Store(s, true);
            try
            {
                if (Critical != null) Critical(Message);
            }
            catch
            {
            }
        }

        public void LogEvent(string Message)
        {
            Store(Message, true);
        }

        /// <summary>Appends the pending entries to the log file.</summary>
        public void WriteActionsToLog()
        {
            lock (LockObj)
            {
                if (colPending.Count == 0) return;
                try
                {
                    string Folder = Path.GetDirectoryName(mvarLogFilename);
                    if (!string.IsNullOrEmpty(Folder)) Directory.CreateDirectory(Folder);
                    File.AppendAllText(mvarLogFilename, string.Join(Environment.NewLine, colPending) + Environment.NewLine, Encoding.UTF8);
                    colPending.Clear();
                }
                catch
                {
                    // Kept pending: the next write tries again.
                }
            }
        }

        public string EntireLog(string Separator)
        {
            lock (LockObj)
            {
                return string.Join(Separator, colEntries);
            }
        }

        private static string MethodText(MethodBase Method)
        {
            try
            {
                if (Method == null) return "";
                return " [" + (Method.DeclaringType == null ? "" : Method.DeclaringType.Name + ".") + Method.Name + "]";
            }
            catch
            {
                return "";
            }
        }

        private void Store(string Message, bool WriteNow)
        {
            try
            {
                string s = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "\t" + (Message ?? "");
                lock (LockObj)
                {
                    colEntries.Add(s);
                    colPending.Add(s);
                    if (colPending.Count >= MaxPending) WriteNow = true;
                }
                if (WriteNow) WriteActionsToLog();
            }
            catch
            {
            }
        }
    }
}
