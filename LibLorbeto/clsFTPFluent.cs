using System;
using System.Collections.ObjectModel;
using System.IO;
using System.Reflection;
using FluentFTP;

namespace LibLorbeto
{
    /// <summary>
    /// FTP upload and download over the FluentFTP package. Remote names are taken relative to the
    /// folder SetFTPDirectory moved to.
    /// </summary>
    public class clsFTPFluent
    {
        public delegate void TransferProgressEventHandler(long Bytestransferred, int PercentTransferred, int FileNumber, int FileCount, string LocalPath);
        public event TransferProgressEventHandler TransferProgress;
        public delegate void TransferringFileEventHandler(string ActualFilename);
        public event TransferringFileEventHandler TransferringFile;

        private FtpClient mClient;
        private FtpDataType mDataType = FtpDataType.Binary;
        private string mFolder = "";

        /// <summary>
        /// True once logged in. False, with the reason logged, when the server cannot be reached or
        /// refuses the login. UseSSL asks for explicit FTPS.
        /// </summary>
        public bool OpenConnection(string Host, int Port, string Username, string Password, bool UseSSL)
        {
            try
            {
                CloseConnection();
                mClient = new FtpClient(Host, Username, Password, Port);
                mClient.Config.EncryptionMode = UseSSL ? FtpEncryptionMode.Explicit : FtpEncryptionMode.None;
                mClient.Config.UploadDataType = mDataType;
                mClient.Config.DownloadDataType = mDataType;
                mClient.Connect();
                return true;
            }
            catch (Exception ex)
            {
                Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod());
                return false;
            }
        }

        public void CloseConnection()
        {
            if (mClient == null) return;
            try
            {
                if (mClient.IsConnected) mClient.Disconnect();
            }
            finally
            {
                mClient.Dispose();
                mClient = null;
                mFolder = "";
            }
        }

        public void SetFTPDirectory(string Folder)
        {
            mClient.SetWorkingDirectory(Folder);
            mFolder = Folder;
        }

        /// <summary>
        /// Text transfers from now on, also when called before OpenConnection. No caller passes
        /// True for Option, whose meaning is not known.
        /// </summary>
        public void SetTransferASCII(bool Option)
        {
            SetDataType(FtpDataType.ASCII);
        }

        public void SetTransferBinary(bool Option)
        {
            SetDataType(FtpDataType.Binary);
        }

        private void SetDataType(FtpDataType DataType)
        {
            mDataType = DataType;
            if (mClient == null) return;
            mClient.Config.UploadDataType = DataType;
            mClient.Config.DownloadDataType = DataType;
        }

        /// <summary>
        /// Fetches RemoteFile into LocalFile, replacing it. Failures throw.
        /// </summary>
        public bool DownloadFile(string RemoteFile, string LocalFile)
        {
            TransferringFile?.Invoke(RemoteFile);
            return mClient.DownloadFile(LocalFile, RemoteFile, FtpLocalExists.Overwrite, FtpVerify.None, Progress(1, 1, LocalFile)) == FtpStatus.Success;
        }

        /// <summary>
        /// Fetches every file of SourceFolder into DestFolder, and with Recursive its subfolders too.
        /// SourceFolder may be the folder SetFTPDirectory already moved into.
        /// </summary>
        public bool DownloadFolder(string SourceFolder, string DestFolder, bool Recursive)
        {
            string remote = SourceFolder == mFolder ? mClient.GetWorkingDirectory() : SourceFolder;
            if (Recursive)
                return !mClient.DownloadDirectory(DestFolder, remote, FtpFolderSyncMode.Update, FtpLocalExists.Overwrite, FtpVerify.None, null, Progress(1, 1, DestFolder))
                    .Exists(r => r.IsFailed);

            Directory.CreateDirectory(DestFolder);
            FtpListItem[] files = Array.FindAll(mClient.GetListing(remote), item => item.Type == FtpObjectType.File);
            bool ok = true;
            for (int i = 0; i < files.Length; i++)
            {
                TransferringFile?.Invoke(files[i].Name);
                ok &= mClient.DownloadFile(Path.Combine(DestFolder, files[i].Name), files[i].FullName, FtpLocalExists.Overwrite, FtpVerify.None, Progress(i + 1, files.Length, Path.Combine(DestFolder, files[i].Name))) == FtpStatus.Success;
            }
            return ok;
        }

        /// <summary>
        /// Sends each file into the current remote folder (DestFolder, where the caller moved to),
        /// replacing files of the same name. False, with the reasons logged, when any file fails.
        /// </summary>
        public bool UploadFiles(Collection<FileInfo> Files, string DestFolder)
        {
            bool ok = true;
            for (int i = 0; i < Files.Count; i++)
            {
                try
                {
                    TransferringFile?.Invoke(Files[i].Name);
                    ok &= mClient.UploadFile(Files[i].FullName, Files[i].Name, FtpRemoteExists.Overwrite, false, FtpVerify.None, Progress(i + 1, Files.Count, Files[i].FullName)) == FtpStatus.Success;
                }
                catch (Exception ex)
                {
                    Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod());
                    ok = false;
                }
            }
            return ok;
        }

        private Action<FtpProgress> Progress(int FileNumber, int FileCount, string LocalPath)
        {
            return p => TransferProgress?.Invoke(p.TransferredBytes, (int)Math.Max(0, Math.Min(100, p.Progress)), FileNumber, FileCount, p.LocalPath ?? LocalPath);
        }
    }
}
