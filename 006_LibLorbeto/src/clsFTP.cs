using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsFTP
    {
        public delegate void TransferProgressEventHandler(int NumBytes, long TotalBytes);
        public event TransferProgressEventHandler TransferProgress;
        public delegate void TransferringFileEventHandler(string ActualFilename);
        public event TransferringFileEventHandler TransferringFile;
        public bool OpenConnection(string Host, int Port, string Username, string Password, bool UseSSL) { throw new NotImplementedException(); }
        public void CloseConnection() { throw new NotImplementedException(); }
        public void SetFTPDirectory(string Folder) { throw new NotImplementedException(); }
        public void SetTransferASCII() { throw new NotImplementedException(); }
        public void SetTransferBinary() { throw new NotImplementedException(); }
        public bool UploadFile(string FileWithPath) { throw new NotImplementedException(); }
    }
}
