using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsFTPFluent
    {
        public delegate void TransferProgressEventHandler(long Bytestransferred, int PercentTransferred, int FileNumber, int FileCount, string LocalPath);
        public event TransferProgressEventHandler TransferProgress;
        public delegate void TransferringFileEventHandler(string ActualFilename);
        public event TransferringFileEventHandler TransferringFile;
        public bool OpenConnection(string Host, int Port, string Username, string Password, bool UseSSL) { throw new NotImplementedException(); }
        public void CloseConnection() { throw new NotImplementedException(); }
        public void SetFTPDirectory(string Folder) { throw new NotImplementedException(); }
        public void SetTransferASCII(bool Option) { throw new NotImplementedException(); }
        public void SetTransferBinary(bool Option) { throw new NotImplementedException(); }
        public bool DownloadFile(string RemoteFile, string LocalFile) { throw new NotImplementedException(); }
        public bool DownloadFolder(string SourceFolder, string DestFolder, bool Option) { throw new NotImplementedException(); }
        public bool UploadFiles(System.Collections.ObjectModel.Collection<System.IO.FileInfo> Files, string DestFolder) { throw new NotImplementedException(); }
    }
}
