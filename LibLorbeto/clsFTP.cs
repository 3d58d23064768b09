/*
 * Uploads local files to an FTP server through a single FluentFTP client held in mClient.
 * OpenConnection must be called first, and again after CloseConnection, because the other methods
 * use mClient without checking it. OpenConnection always builds a new client, so the transfer mode
 * has to be chosen after connecting. Exceptions from FluentFTP reach the caller, and an upload
 * that reports Failed is turned into an IOException.
 */
using System;
using System.IO;
using FluentFTP;

namespace LibLorbeto
{
    /// <summary>
    /// The older FTP uploader, over the FluentFTP package. Failures throw, as its callers expect.
    /// </summary>
    public class clsFTP
    {
        public delegate void TransferProgressEventHandler(int NumBytes, long TotalBytes);
        public event TransferProgressEventHandler TransferProgress;
        public delegate void TransferringFileEventHandler(string ActualFilename);
        public event TransferringFileEventHandler TransferringFile;

        private FtpClient mClient;

        /// <summary>
        /// UseSSL asks for explicit FTPS.
        /// </summary>
        public bool OpenConnection(string Host, int Port, string Username, string Password, bool UseSSL)
        {
            CloseConnection();
            mClient = new FtpClient(Host, Username, Password, Port);
            mClient.Config.EncryptionMode = UseSSL ? FtpEncryptionMode.Explicit : FtpEncryptionMode.None;
            mClient.Connect();
            return true;
        }

        public void CloseConnection()
        {
            // The finally block disposes and clears the client even when Disconnect throws; that
            // exception still reaches the caller.
            if (mClient == null) return;
            try
            {
                if (mClient.IsConnected) mClient.Disconnect();
            }
            finally
            {
                mClient.Dispose();
                mClient = null;
            }
        }

        public void SetFTPDirectory(string Folder)
        {
            mClient.SetWorkingDirectory(Folder);
        }

        public void SetTransferASCII()
        {
            mClient.Config.UploadDataType = FtpDataType.ASCII;
        }

        public void SetTransferBinary()
        {
            mClient.Config.UploadDataType = FtpDataType.Binary;
        }

        /// <summary>
        /// Sends the file into the current remote folder, replacing a file of the same name.
        /// </summary>
        public bool UploadFile(string FileWithPath)
        {
            // Only the bare file name is sent, so the file lands in the folder SetFTPDirectory
            // chose. For a 5,000-byte file, progress might report (2048, 5000).
            string name = Path.GetFileName(FileWithPath);
            long total = new FileInfo(FileWithPath).Length;
            TransferringFile?.Invoke(name);
            FtpStatus status = mClient.UploadFile(FileWithPath, name, FtpRemoteExists.Overwrite, false, FtpVerify.None,
                p => TransferProgress?.Invoke((int)p.TransferredBytes, total));
            // Any status other than Failed, such as Skipped, returns True.
            if (status == FtpStatus.Failed) throw new IOException("Upload failed: " + name);
            return true;
        }
    }
}
