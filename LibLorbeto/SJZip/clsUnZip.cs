/*
 * Extracts a whole zip archive into a folder on disk. The constructor stores the archive path, and
 * UnPackAll writes every entry it can place below the output folder. It creates folders for
 * directory entries and for each file's parents, and overwrites existing files. Any exception is
 * logged and reported as false.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJZip
{
    public class clsUnZip
    {
        private readonly string mZipFile;

        public clsUnZip(string ZipFile)
        {
            mZipFile = ZipFile;
        }

        /// <summary>Extracts every entry below OutputFolder, overwriting files there. False when anything fails.</summary>
        public bool UnPackAll(string OutputFolder)
        {
            try
            {
                string root = Path.GetFullPath(OutputFolder);
                Directory.CreateDirectory(root);
                using (var archive = System.IO.Compression.ZipFile.OpenRead(mZipFile))
                {
                    foreach (var entry in archive.Entries)
                    {
                        // Backslashes become forward slashes before resolving, so an entry named
                        // "a\b.txt" lands in root/a/b.txt as a nested file.
                        string target = Path.GetFullPath(Path.Combine(root, entry.FullName.Replace('\\', '/')));
                        // An entry such as "../x.txt" resolves outside root and is skipped without
                        // an error.
                        if (!target.StartsWith(root, StringComparison.Ordinal)) continue;
                        // A trailing separator marks a folder entry, which has no data to extract.
                        if (entry.FullName.EndsWith("/") || entry.FullName.EndsWith("\\"))
                        {
                            Directory.CreateDirectory(target);
                            continue;
                        }
                        Directory.CreateDirectory(Path.GetDirectoryName(target));
                        // Passing true overwrites an existing file.
                        entry.ExtractToFile(target, true);
                    }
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
