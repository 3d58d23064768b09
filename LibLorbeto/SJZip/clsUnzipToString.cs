/*
 * Reads one zip entry as text. An exact full-name match wins and stops the loop. Otherwise the
 * first entry with a matching bare name is used, so "notes.txt" finds "docs/notes.txt".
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
    public class clsUnzipToString
    {
        /// <summary>
        /// The text of the entry whose full name, or else file name, is FileInZip (case ignored);
        /// "" when there is none.
        /// </summary>
        public string UnzipToString(string ZipFile, string FileInZip)
        {
            // A missing archive makes OpenRead throw; only a missing entry returns "".
            using (var archive = System.IO.Compression.ZipFile.OpenRead(ZipFile))
            {
                ZipArchiveEntry found = null;
                foreach (var entry in archive.Entries)
                {
                    if (string.Equals(entry.FullName, FileInZip, StringComparison.OrdinalIgnoreCase)) { found = entry; break; }
                    if (found == null && string.Equals(entry.Name, FileInZip, StringComparison.OrdinalIgnoreCase)) found = entry;
                }
                if (found == null) return "";
                // Passing true lets a byte order mark override the default encoding.
                using (var reader = new StreamReader(found.Open(), System.Text.Encoding.Default, true))
                    return reader.ReadToEnd();
            }
        }
    }
}
