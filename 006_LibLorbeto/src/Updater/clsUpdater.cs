using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.Updater
{
    public class clsUpdater
    {
        public delegate void ShowOnLatestEventHandler(string Message);
        public event ShowOnLatestEventHandler ShowOnLatest;
        public delegate void ShowOnStatusEventHandler(string Progress, bool IsError);
        public event ShowOnStatusEventHandler ShowOnStatus;
        public delegate void BringFormToFrontEventHandler();
        public event BringFormToFrontEventHandler BringFormToFront;
        public delegate void DownloadedFileEventHandler();
        public event DownloadedFileEventHandler DownloadedFile;
        public bool NewVersionAvailable(bool SuppressForm, string UpdateURL, string DetailsURL, string UpdateFilename, string SaveToFolder, string CurrentVersion, string CurrentAppName) { throw new NotImplementedException(); }
        public string ReadVersionInfo(string URL) { throw new NotImplementedException(); }
        public void StartDownloadAsync(string URL, string DestFile) { throw new NotImplementedException(); }
        public void CancelDownload() { throw new NotImplementedException(); }
        public bool DoCheckNow() { throw new NotImplementedException(); }
        public string DownloadURL { get { throw new NotImplementedException(); } }
        public string NewVersion { get { throw new NotImplementedException(); } }
    }
}
