/*
 * Holds the name, folder, dates and size of one file, and optionally its bytes, either read from
 * disk or set by hand. ReadFileDetails or SetFileDetails fills the fields first. LoadContent then
 * reads the bytes from the stored path, so content can only be loaded after the details exist. The
 * constructors and ReadFileDetailsPlusContent chain these two steps. A failed read shows as a
 * False result rather than an exception.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsFileType
    {
        private string mvarFilenameOnly = "";
        private string mvarFileWithPath = "";
        private string mvarPathOnly = "";
        private DateTime mvarCreateDate;
        private DateTime mvarModDate;
        private long mvarSize;
        /// <summary>
        /// Size in units of 1,024,000 bytes, so 2,048,000 bytes gives 2.0.
        /// </summary>
        private double mvarMBSize;
        /// <summary>
        /// Null until LoadContent succeeds.
        /// </summary>
        private byte[] mvarContent;

        public clsFileType()
        {
            // Blank file info
        }

        public clsFileType(string Filename)
        {
            ReadFileDetails(Filename);
        }

        public clsFileType(string Filename, bool ReadContent)
        {
            // With ReadContent False nothing is read, not even the details, so the object stays
            // blank. With True, the bytes are loaded only when the details were read.
            if (ReadContent && ReadFileDetails(Filename)) LoadContent();
        }

        public string strFilenameOnly { get { return mvarFilenameOnly; } }
        public string strPathOnly { get { return mvarPathOnly; } }
        public string strFileWithPath { get { return mvarFileWithPath; } }
        public DateTime dFileCreateDate { get { return mvarCreateDate; } }
        public DateTime dFileModDate { get { return mvarModDate; } }
        public long lFileSize { get { return mvarSize; } }
        public double MBSize { get { return mvarMBSize; } }

        public bool ReadFileDetails(string Filename)
        {
            try
            {
                // Any exception returns False but keeps the fields already assigned above the
                // failing line.
                var dFile = new FileInfo(Filename);
                mvarCreateDate = dFile.CreationTime;
                mvarSize = dFile.Length;
                mvarMBSize = dFile.Length / 1024000.0;
                mvarFilenameOnly = Path.GetFileName(Filename);
                mvarFileWithPath = Filename;
                mvarPathOnly = Path.GetDirectoryName(Filename);
                mvarModDate = File.GetLastWriteTime(Filename);
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>As an alternative to reading the file details from disk, sets the values directly.</summary>
        public void SetFileDetails(DateTime CreateDate, DateTime Moddate, string FileWithPath, long Size)
        {
            // Leaves MBSize and the content as they were.
            mvarCreateDate = CreateDate;
            mvarModDate = Moddate;
            mvarSize = Size;
            mvarFilenameOnly = Path.GetFileName(FileWithPath);
            mvarFileWithPath = FileWithPath;
            mvarPathOnly = Path.GetDirectoryName(FileWithPath);
        }

        public bool ReadFileDetailsPlusContent(string Filename)
        {
            try
            {
                return ReadFileDetails(Filename) && LoadContent();
            }
            catch (Exception)
            {
                return false;
            }
        }

        public bool LoadContent()
        {
            try
            {
                // The name is empty until details are read or set, which guards against loading
                // for a blank object. The whole file is read into memory at once.
                if (strFilenameOnly != "")
                {
                    mvarContent = File.ReadAllBytes(strFileWithPath);
                    return true;
                }
            }
            catch (Exception)
            {
            }
            return false;
        }

        public byte[] strContent { get { return mvarContent; } }
    }
}
