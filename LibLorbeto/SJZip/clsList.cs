using System;
using System.Collections;
using System.Collections.Generic;
using System.IO.Compression;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJZip
{
    public class clsList
    {
        /// <summary>The full names of the entries in ZipFile, in archive order; empty when the file is missing.</summary>
        public LibLorbeto.clsCollection<string> ListFilesInZip(string ZipFile)
        {
            var result = new LibLorbeto.clsCollection<string>();
            if (!System.IO.File.Exists(ZipFile)) return result;
            using (var archive = System.IO.Compression.ZipFile.OpenRead(ZipFile))
                foreach (var entry in archive.Entries)
                    if (entry.Name.Length > 0) result.Add(entry.FullName);
            return result;
        }
    }
}
