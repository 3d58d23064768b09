using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJZip
{
    public class clsZipFile
    {
        /// <summary>
        /// Adds FileToAdd to ZipFile, creating the archive when it is missing. The entry is named
        /// by the file's path relative to BaseFolder (its file name when it lies outside), and an
        /// entry of that name is replaced. Returns False when anything fails.
        /// </summary>
        public bool Zip(string ZipFile, string FileToAdd, string BaseFolder)
        {
            try
            {
                string entryName = Path.GetFileName(FileToAdd);
                if (!string.IsNullOrEmpty(BaseFolder))
                {
                    string full = Path.GetFullPath(FileToAdd);
                    string baseFull = Path.GetFullPath(BaseFolder).TrimEnd('\\', '/') + Path.DirectorySeparatorChar;
                    if (full.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)) entryName = full.Substring(baseFull.Length);
                }
                entryName = entryName.Replace('\\', '/');

                using (var archive = System.IO.Compression.ZipFile.Open(ZipFile, File.Exists(ZipFile) ? ZipArchiveMode.Update : ZipArchiveMode.Create))
                {
                    if (archive.Mode == ZipArchiveMode.Update)
                    {
                        var existing = archive.GetEntry(entryName);
                        if (existing != null) existing.Delete();
                    }
                    archive.CreateEntryFromFile(FileToAdd, entryName, CompressionLevel.Optimal);
                }
                return true;
            }
            catch (Exception ex)
            {
                Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod());
                return false;
            }
        }
    }
}
