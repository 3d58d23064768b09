using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Text;

namespace LibLorbeto.SJFile
{
    /// <summary>
    /// File and folder helpers and process starters. Path helpers accept both \ and / as
    /// separators, so Windows-style paths from project files work on any system. Failures are
    /// logged and reported through the result (False, "" or an empty list) rather than thrown,
    /// except by the process starters, whose callers handle the error.
    /// </summary>
    public class clsFile
    {
        public delegate void RedirectedOutputEventHandler(string strLine, bool IsError);
        /// <summary>Raised for each output line of RunWithWaitAndRedirectOutput, possibly off the UI thread.</summary>
        public event RedirectedOutputEventHandler RedirectedOutput;

        /// <summary>Byte-for-byte single-byte encoding used by the "Ascii" readers and writers (RTF is 7-bit text).</summary>
        private static readonly Encoding AsciiEncoding = Encoding.GetEncoding(28591);
        private static readonly char[] Separators = { '\\', '/' };
        /// <summary>Characters no file name may hold (besides control characters).</summary>
        private const string BadNameChars = "\\/:*?\"<>|";

        private static bool IsWindows
        {
            get { return Path.DirectorySeparatorChar == '\\'; }
        }

        private static void LogError(Exception ex, MethodBase Method)
        {
            Globals.modGlobals.cLog.AddAction(ex, Method);
        }

        // ---- Names and paths ----

        public virtual string AddSlashIfMissing(string Folder)
        {
            if (string.IsNullOrEmpty(Folder)) return Folder;
            if (Folder.EndsWith("\\") || Folder.EndsWith("/")) return Folder;
            return Folder + Path.DirectorySeparatorChar;
        }

        /// <summary>Turns every \ and / into this system's separator.</summary>
        public virtual string ConvertSlashes(string Path)
        {
            if (Path == null) return null;
            char c = System.IO.Path.DirectorySeparatorChar;
            return Path.Replace('\\', c).Replace('/', c);
        }

        /// <summary>The extension without its dot ("" when there is none).</summary>
        public virtual string ExtOnly(string Filename)
        {
            string Name = FileOnly(Filename);
            int i = Name.LastIndexOf('.');
            return i < 0 ? "" : Name.Substring(i + 1);
        }

        /// <summary>The file name with its extension, without the folder.</summary>
        public virtual string FileOnly(string FileWithPath)
        {
            if (FileWithPath == null) return "";
            return FileWithPath.Substring(FileWithPath.LastIndexOfAny(Separators) + 1);
        }

        /// <summary>Same as FileOnly: the name without its path.</summary>
        public virtual string FileExPath(string FileWithPath)
        {
            return FileOnly(FileWithPath);
        }

        /// <summary>The file name without folder and extension.</summary>
        public virtual string FileRootExPath(string FileWithPath)
        {
            return FileWithoutExt(FileOnly(FileWithPath));
        }

        /// <summary>The file (with any folder) without its extension.</summary>
        public virtual string FileWithoutExt(string Filename)
        {
            if (Filename == null) return "";
            int Dot = Filename.LastIndexOf('.');
            if (Dot < 0 || Dot < Filename.LastIndexOfAny(Separators)) return Filename;
            return Filename.Substring(0, Dot);
        }

        /// <summary>Same as FileWithoutExt.</summary>
        public virtual string Fileroot(string Filename)
        {
            return FileWithoutExt(Filename);
        }

        /// <summary>The folder of a file, ending in a separator ("" when there is none).</summary>
        public virtual string PathOnly(string FileWithPath)
        {
            if (FileWithPath == null) return "";
            return FileWithPath.Substring(0, FileWithPath.LastIndexOfAny(Separators) + 1);
        }

        /// <summary>The name of the last folder in a path: "C:\music\" gives "music".</summary>
        public virtual string LastFolder(string Path)
        {
            if (Path == null) return "";
            string s = Path.TrimEnd(Separators);
            return s.Substring(s.LastIndexOfAny(Separators) + 1);
        }

        /// <summary>The path without its last folder, ending in a separator: "C:\a\b\" gives "C:\a\".</summary>
        public virtual string RemoveLastFolder(string Path)
        {
            if (Path == null) return "";
            string s = Path.TrimEnd(Separators);
            return s.Substring(0, s.LastIndexOfAny(Separators) + 1);
        }

        /// <summary>Windows only: a path of 260 or more characters gets the \\?\ prefix Windows needs for it.</summary>
        public virtual string FixLongPath(string Path)
        {
            if (IsWindows && Path != null && Path.Length >= 260 && !Path.StartsWith("\\\\?\\"))
            {
                return Path.StartsWith("\\\\") ? "\\\\?\\UNC\\" + Path.Substring(2) : "\\\\?\\" + Path;
            }
            return Path;
        }

        /// <summary>Backslash-escapes the characters a Unix shell treats specially (spaces, quotes...).</summary>
        public virtual string EscapeUnixFile(string Filename)
        {
            if (Filename == null) return "";
            StringBuilder sb = new StringBuilder();
            foreach (char c in Filename)
            {
                if (" \t'\"\\()[]{}&;|<>*?$!#`~".IndexOf(c) >= 0) sb.Append('\\');
                sb.Append(c);
            }
            return sb.ToString();
        }

        /// <summary>Removes from a file name (not a path) every character a file name may not hold, and trims it.</summary>
        public virtual void CleanString(ref string Text)
        {
            Text = CleanStringF(Text);
        }

        public virtual string CleanStringF(string Text)
        {
            if (Text == null) return "";
            StringBuilder sb = new StringBuilder();
            foreach (char c in Text)
            {
                if (c >= ' ' && BadNameChars.IndexOf(c) < 0) sb.Append(c);
            }
            return sb.ToString().Trim();
        }

        /// <summary>
        /// Removes the characters no file or folder name may hold from a name or a whole path;
        /// separators and a drive's colon stay.
        /// </summary>
        public virtual string RemoveIllegalChars(string Filename)
        {
            if (Filename == null) return "";
            StringBuilder sb = new StringBuilder();
            for (int i = 0; i < Filename.Length; i++)
            {
                char c = Filename[i];
                if (c < ' ' || "*?\"<>|".IndexOf(c) >= 0) continue;
                if (c == ':' && !(i == 1 && char.IsLetter(Filename[0]))) continue;
                sb.Append(c);
            }
            return sb.ToString();
        }

        /// <summary>Same as RemoveIllegalChars.</summary>
        public virtual string StripBadFileChar(string Filename)
        {
            return RemoveIllegalChars(Filename);
        }

        // ---- Facts about files and folders ----

        public virtual bool FileExists(string Filename)
        {
            return !string.IsNullOrEmpty(Filename) && File.Exists(Filename);
        }

        public virtual bool FolderExists(string Folder)
        {
            return !string.IsNullOrEmpty(Folder) && Directory.Exists(Folder);
        }

        /// <summary>True when no other program holds the file open (or it does not exist).</summary>
        public virtual bool FileIsClosed(string Filename)
        {
            if (!FileExists(Filename)) return true;
            try
            {
                using (new FileStream(Filename, FileMode.Open, FileAccess.ReadWrite, FileShare.None))
                {
                }
                return true;
            }
            catch (IOException)
            {
                return false;
            }
            catch (UnauthorizedAccessException)
            {
                return false;
            }
        }

        public virtual DateTime FileCreateDate(string Filename)
        {
            return File.GetCreationTime(Filename);
        }

        public virtual DateTime FileModifiedDate(string Filename)
        {
            return File.GetLastWriteTime(Filename);
        }

        /// <summary>The size in bytes, 0 when the file is missing.</summary>
        public virtual long Filesize(string Filename)
        {
            try
            {
                return FileExists(Filename) ? new FileInfo(Filename).Length : 0;
            }
            catch (Exception ex)
            {
                LogError(ex, MethodBase.GetCurrentMethod());
                return 0;
            }
        }

        /// <summary>True when File1 was changed after File2, or File2 is missing.</summary>
        public virtual bool FirstFileNewer(string File1, string File2)
        {
            if (!FileExists(File2)) return true;
            return File.GetLastWriteTimeUtc(File1) > File.GetLastWriteTimeUtc(File2);
        }

        // ---- Lists of files ----

        /// <summary>The full paths of the files matching Pattern, sorted.</summary>
        public virtual string[] FilesInFolder(string Folder, bool Recurse, string Pattern)
        {
            try
            {
                if (!FolderExists(Folder)) return new string[0];
                string[] Files = Directory.GetFiles(Folder, string.IsNullOrEmpty(Pattern) ? "*" : Pattern, Recurse ? SearchOption.AllDirectories : SearchOption.TopDirectoryOnly);
                Array.Sort(Files, StringComparer.OrdinalIgnoreCase);
                return Files;
            }
            catch (Exception ex)
            {
                LogError(ex, MethodBase.GetCurrentMethod());
                return new string[0];
            }
        }

        /// <summary>Adds the names (without folder) of the files in Folder matching Pattern.</summary>
        public virtual void FillFiles(string Folder, string Pattern, clsCollection<string> Files)
        {
            foreach (string f in FilesInFolder(Folder, false, Pattern))
            {
                Files.Add(FileOnly(f));
            }
        }

        /// <summary>As FillFiles, but only files changed after AfterDate.</summary>
        public virtual void FillFilesAfterDate(string Folder, string Pattern, clsCollection<string> Files, DateTime AfterDate)
        {
            foreach (string f in FilesInFolder(Folder, false, Pattern))
            {
                if (File.GetLastWriteTime(f) > AfterDate) Files.Add(FileOnly(f));
            }
        }

        /// <summary>Adds the files in Folder and its subfolders, as paths relative to Folder.</summary>
        public virtual void FillFilesRecursed(string Folder, string Pattern, clsCollection<string> Files)
        {
            string Root = AddSlashIfMissing(Path.GetFullPath(Folder));
            foreach (string f in FilesInFolder(Folder, true, Pattern))
            {
                string Full = Path.GetFullPath(f);
                Files.Add(Full.StartsWith(Root) ? Full.Substring(Root.Length) : f);
            }
        }

        /// <summary>Adds the names of the subfolders of Folder.</summary>
        public virtual void FillFolders(string Folder, clsCollection<string> Folders)
        {
            try
            {
                if (!FolderExists(Folder)) return;
                string[] Dirs = Directory.GetDirectories(Folder);
                Array.Sort(Dirs, StringComparer.OrdinalIgnoreCase);
                foreach (string d in Dirs)
                {
                    Folders.Add(LastFolder(d));
                }
            }
            catch (Exception ex)
            {
                LogError(ex, MethodBase.GetCurrentMethod());
            }
        }

        /// <summary>
        /// Removes the files whose extension is in the list, e.g. "tmp;bak" or "*.tmp, *.bak"
        /// (case ignored).
        /// </summary>
        public virtual void RemoveFilesMatchingExt(clsCollection<string> Files, string Extensions)
        {
            List<string> Exts = new List<string>();
            foreach (string e in (Extensions ?? "").Split(new[] { ';', ',', ' ', '|' }, StringSplitOptions.RemoveEmptyEntries))
            {
                Exts.Add(e.TrimStart('*').TrimStart('.').ToLowerInvariant());
            }
            for (int i = Files.Count(); i >= 1; i--)
            {
                if (Exts.Contains(ExtOnly(Files[i]).ToLowerInvariant())) Files.Remove(i);
            }
        }

        // ---- Changing files and folders ----

        /// <summary>Copies, replacing any existing DestFile and creating its folder.</summary>
        public virtual bool CopyFile(string SourceFile, string DestFile)
        {
            try
            {
                MkMissingDir(PathOnly(DestFile));
                File.Copy(SourceFile, DestFile, true);
                return true;
            }
            catch (Exception ex)
            {
                LogError(ex, MethodBase.GetCurrentMethod());
                return false;
            }
        }

        /// <summary>Copies the files with that extension ("" = all) from SourceFolder and its subfolders.</summary>
        public virtual void CopyFolder(string SourceFolder, string DestFolder, string Extension)
        {
            string Pattern = string.IsNullOrEmpty(Extension) ? "*" : "*." + Extension.TrimStart('*').TrimStart('.');
            string Root = AddSlashIfMissing(Path.GetFullPath(SourceFolder));
            MkMissingDir(DestFolder);
            foreach (string f in FilesInFolder(SourceFolder, true, Pattern))
            {
                string Relative = Path.GetFullPath(f).Substring(Root.Length);
                CopyFile(f, Path.Combine(DestFolder, Relative));
            }
        }

        /// <summary>Moves, replacing any existing DestFile.</summary>
        public virtual bool MoveFile(string SourceFile, string DestFile)
        {
            try
            {
                MkMissingDir(PathOnly(DestFile));
                if (File.Exists(DestFile)) File.Delete(DestFile);
                File.Move(SourceFile, DestFile);
                return true;
            }
            catch (Exception ex)
            {
                LogError(ex, MethodBase.GetCurrentMethod());
                return false;
            }
        }

        /// <summary>True when the file is gone afterwards (also when it never existed).</summary>
        public virtual bool EraseFile(string Filename)
        {
            try
            {
                if (FileExists(Filename))
                {
                    File.SetAttributes(Filename, FileAttributes.Normal);
                    File.Delete(Filename);
                }
                return !FileExists(Filename);
            }
            catch (Exception ex)
            {
                LogError(ex, MethodBase.GetCurrentMethod());
                return false;
            }
        }

        /// <summary>Deletes the folder with everything in it; with KeepFolder only its contents.</summary>
        public virtual void EraseFolder(string Folder, bool KeepFolder)
        {
            try
            {
                if (!FolderExists(Folder)) return;
                if (!KeepFolder)
                {
                    Directory.Delete(Folder, true);
                    return;
                }
                foreach (string f in Directory.GetFiles(Folder)) File.Delete(f);
                foreach (string d in Directory.GetDirectories(Folder)) Directory.Delete(d, true);
            }
            catch (Exception ex)
            {
                LogError(ex, MethodBase.GetCurrentMethod());
            }
        }

        public virtual void MakeReadWrite(string Filename)
        {
            try
            {
                if (FileExists(Filename)) File.SetAttributes(Filename, File.GetAttributes(Filename) & ~FileAttributes.ReadOnly);
            }
            catch (Exception ex)
            {
                LogError(ex, MethodBase.GetCurrentMethod());
            }
        }

        /// <summary>Creates the folder (and its parents) if missing; True when it exists afterwards.</summary>
        public virtual bool MkMissingDir(string Folder)
        {
            try
            {
                if (string.IsNullOrEmpty(Folder)) return false;
                if (!Directory.Exists(Folder)) Directory.CreateDirectory(Folder);
                return true;
            }
            catch (Exception ex)
            {
                LogError(ex, MethodBase.GetCurrentMethod());
                return false;
            }
        }

        // ---- Reading and writing text ----

        /// <summary>
        /// Reads a text file whose encoding is found from its byte order mark, else UTF-8 when the
        /// bytes are valid UTF-8, else the single-byte encoding. A missing file gives False and
        /// Content ""; with LogErrors the failure is logged.
        /// </summary>
        public virtual bool ReadTextAuto(string Filename, ref string Content, bool LogErrors)
        {
            Content = "";
            try
            {
                byte[] Data = File.ReadAllBytes(Filename);
                Content = DecodeAuto(Data);
                return true;
            }
            catch (Exception ex)
            {
                if (LogErrors) LogError(ex, MethodBase.GetCurrentMethod());
                return false;
            }
        }

        /// <summary>Same as ReadTextAuto.</summary>
        public virtual bool LoadTextFile(string Filename, ref string Content, bool LogErrors)
        {
            return ReadTextAuto(Filename, ref Content, LogErrors);
        }

        private static string DecodeAuto(byte[] Data)
        {
            if (Data.Length >= 2 && ((Data[0] == 0xFF && Data[1] == 0xFE) || (Data[0] == 0xFE && Data[1] == 0xFF)))
            {
                return new StreamReader(new MemoryStream(Data), true).ReadToEnd();
            }
            if (Data.Length >= 3 && Data[0] == 0xEF && Data[1] == 0xBB && Data[2] == 0xBF)
            {
                return new UTF8Encoding(false).GetString(Data, 3, Data.Length - 3);
            }
            try
            {
                return new UTF8Encoding(false, true).GetString(Data);
            }
            catch (ArgumentException)
            {
                return AsciiEncoding.GetString(Data);
            }
        }

        public virtual bool ReadAsciiForced(string Filename, ref string Content)
        {
            Content = "";
            try
            {
                Content = File.ReadAllText(Filename, AsciiEncoding);
                return true;
            }
            catch (Exception ex)
            {
                LogError(ex, MethodBase.GetCurrentMethod());
                return false;
            }
        }

        /// <summary>The file's text, "" when it cannot be read.</summary>
        public virtual string ReadAsciiForcedF(string Filename)
        {
            string s = "";
            ReadAsciiForced(Filename, ref s);
            return s;
        }

        /// <summary>Reads UTF-8 (or the encoding a byte order mark names).</summary>
        public virtual bool ReadUnicodeForced(string Filename, ref string Content)
        {
            Content = "";
            try
            {
                Content = File.ReadAllText(Filename, Encoding.UTF8);
                return true;
            }
            catch (Exception ex)
            {
                LogError(ex, MethodBase.GetCurrentMethod());
                return false;
            }
        }

        public virtual string ReadUnicodeForcedF(string Filename)
        {
            string s = "";
            ReadUnicodeForced(Filename, ref s);
            return s;
        }

        /// <summary>The file's lines (empty when it cannot be read).</summary>
        public virtual string[] ReadUnicodeFileIntoArray(string Filename)
        {
            try
            {
                return File.ReadAllLines(Filename, Encoding.UTF8);
            }
            catch (Exception ex)
            {
                LogError(ex, MethodBase.GetCurrentMethod());
                return new string[0];
            }
        }

        /// <summary>Writes the text in the single-byte encoding, replacing the file and creating its folder.</summary>
        public virtual bool WriteAsciiForced(string Filename, string Text)
        {
            return Write(Filename, Text, AsciiEncoding, false);
        }

        /// <summary>Writes the text as UTF-8, replacing the file and creating its folder.</summary>
        public virtual bool WriteUnicodeForced(string Filename, string Text)
        {
            return Write(Filename, Text, Encoding.UTF8, false);
        }

        public virtual bool AppendToUnicodeFile(string Filename, string Text)
        {
            return Write(Filename, Text, Encoding.UTF8, true);
        }

        public virtual bool WriteTextFile(string Filename, string Text, bool Append)
        {
            return Write(Filename, Text, Encoding.UTF8, Append);
        }

        private bool Write(string Filename, string Text, Encoding Enc, bool Append)
        {
            try
            {
                MkMissingDir(PathOnly(Filename));
                if (Append)
                    File.AppendAllText(Filename, Text ?? "", Enc);
                else
                    File.WriteAllText(Filename, Text ?? "", Enc);
                return true;
            }
            catch (Exception ex)
            {
                LogError(ex, MethodBase.GetCurrentMethod());
                return false;
            }
        }

        // ---- Starting programs ----

        /// <summary>
        /// Opens a file, folder or web address with the program the desktop associates with it,
        /// started in WorkingFolder where one is given. Outside Windows the desktop's opener is
        /// xdg-open. Errors are thrown to the caller.
        /// </summary>
        public virtual void RunFile(string Filename, string WorkingFolder = "")
        {
            ProcessStartInfo psi;
            if (IsWindows)
            {
                psi = new ProcessStartInfo(Filename);
                psi.UseShellExecute = true;
            }
            else
            {
                // The opener gets a Windows-style path (with \) in this system's form.
                if (File.Exists(ConvertSlashes(Filename)) || Directory.Exists(ConvertSlashes(Filename))) Filename = ConvertSlashes(Filename);
                psi = new ProcessStartInfo("xdg-open", "\"" + Filename.Replace("\"", "\\\"") + "\"");
                psi.UseShellExecute = false;
            }
            if (!string.IsNullOrEmpty(WorkingFolder)) psi.WorkingDirectory = WorkingFolder;
            Process.Start(psi);
        }

        /// <summary>Starts a program without a window, in WorkingFolder, without waiting.</summary>
        public virtual void RunFileHidden(string Filename, string WorkingFolder, string Parameters)
        {
            ProcessStartInfo psi = new ProcessStartInfo(ProgramPath(Filename), Parameters ?? "");
            psi.UseShellExecute = false;
            psi.CreateNoWindow = true;
            psi.WindowStyle = ProcessWindowStyle.Hidden;
            if (!string.IsNullOrEmpty(WorkingFolder)) psi.WorkingDirectory = WorkingFolder;
            Process.Start(psi);
        }

        /// <summary>
        /// Runs a program, raises RedirectedOutput for every line it writes (IsError for its error
        /// stream) and returns all its output once it has ended. A program that cannot start gives
        /// "" (the error is logged).
        /// </summary>
        public virtual string RunWithWaitAndRedirectOutput(string Program, string Arguments)
        {
            StringBuilder Output = new StringBuilder();
            try
            {
                ProcessStartInfo psi = new ProcessStartInfo(ProgramPath(Program), Arguments ?? "");
                psi.UseShellExecute = false;
                psi.CreateNoWindow = true;
                psi.RedirectStandardOutput = true;
                psi.RedirectStandardError = true;
                using (Process p = new Process())
                {
                    p.StartInfo = psi;
                    p.OutputDataReceived += (s, e) => OnOutputLine(Output, e.Data, false);
                    p.ErrorDataReceived += (s, e) => OnOutputLine(Output, e.Data, true);
                    p.Start();
                    p.BeginOutputReadLine();
                    p.BeginErrorReadLine();
                    p.WaitForExit();
                }
            }
            catch (Exception ex)
            {
                LogError(ex, MethodBase.GetCurrentMethod());
            }
            return Output.ToString();
        }

        private void OnOutputLine(StringBuilder Output, string Line, bool IsError)
        {
            if (Line == null) return;
            lock (Output)
            {
                Output.AppendLine(Line);
            }
            RedirectedOutputEventHandler h = RedirectedOutput;
            if (h != null) h(Line, IsError);
        }

        /// <summary>
        /// Outside Windows a program named like "java.exe" that is no file here is the system's
        /// "java".
        /// </summary>
        private static string ProgramPath(string Program)
        {
            if (!IsWindows && Program != null && Program.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) && !File.Exists(Program))
            {
                return Program.Substring(0, Program.Length - 4);
            }
            return Program;
        }
    }
}
