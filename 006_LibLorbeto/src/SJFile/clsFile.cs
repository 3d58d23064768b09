using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJFile
{
    public class clsFile
    {
        public delegate void RedirectedOutputEventHandler(string strLine, bool IsError);
        public event RedirectedOutputEventHandler RedirectedOutput;
        public virtual string AddSlashIfMissing(string Folder) { throw new NotImplementedException(); }
        public virtual bool AppendToUnicodeFile(string Filename, string Text) { throw new NotImplementedException(); }
        public virtual void CleanString(ref string Text) { throw new NotImplementedException(); }
        public virtual string CleanStringF(string Text) { throw new NotImplementedException(); }
        public virtual string ConvertSlashes(string Path) { throw new NotImplementedException(); }
        public virtual bool CopyFile(string SourceFile, string DestFile) { throw new NotImplementedException(); }
        public virtual void CopyFolder(string SourceFolder, string DestFolder, string Extension) { throw new NotImplementedException(); }
        public virtual bool EraseFile(string Filename) { throw new NotImplementedException(); }
        public virtual void EraseFolder(string Folder, bool Option) { throw new NotImplementedException(); }
        public virtual string EscapeUnixFile(string Filename) { throw new NotImplementedException(); }
        public virtual string ExtOnly(string Filename) { throw new NotImplementedException(); }
        public virtual DateTime FileCreateDate(string Filename) { throw new NotImplementedException(); }
        public virtual string FileExPath(string FileWithPath) { throw new NotImplementedException(); }
        public virtual bool FileExists(string Filename) { throw new NotImplementedException(); }
        public virtual bool FileIsClosed(string Filename) { throw new NotImplementedException(); }
        public virtual DateTime FileModifiedDate(string Filename) { throw new NotImplementedException(); }
        public virtual string FileOnly(string FileWithPath) { throw new NotImplementedException(); }
        public virtual string FileRootExPath(string FileWithPath) { throw new NotImplementedException(); }
        public virtual string FileWithoutExt(string Filename) { throw new NotImplementedException(); }
        public virtual string Fileroot(string Filename) { throw new NotImplementedException(); }
        public virtual string[] FilesInFolder(string Folder, bool Recurse, string Pattern) { throw new NotImplementedException(); }
        public virtual long Filesize(string Filename) { throw new NotImplementedException(); }
        public virtual void FillFiles(string Folder, string Pattern, LibLorbeto.clsCollection<string> Files) { throw new NotImplementedException(); }
        public virtual void FillFilesAfterDate(string Folder, string Pattern, LibLorbeto.clsCollection<string> Files, DateTime AfterDate) { throw new NotImplementedException(); }
        public virtual void FillFilesRecursed(string Folder, string Pattern, LibLorbeto.clsCollection<string> Files) { throw new NotImplementedException(); }
        public virtual void FillFolders(string Folder, LibLorbeto.clsCollection<string> Folders) { throw new NotImplementedException(); }
        public virtual bool FirstFileNewer(string File1, string File2) { throw new NotImplementedException(); }
        public virtual string FixLongPath(string Path) { throw new NotImplementedException(); }
        public virtual bool FolderExists(string Folder) { throw new NotImplementedException(); }
        public virtual string LastFolder(string Path) { throw new NotImplementedException(); }
        public virtual bool LoadTextFile(string Filename, ref string Content, bool Option) { throw new NotImplementedException(); }
        public virtual void MakeReadWrite(string Filename) { throw new NotImplementedException(); }
        public virtual bool MkMissingDir(string Folder) { throw new NotImplementedException(); }
        public virtual bool MoveFile(string SourceFile, string DestFile) { throw new NotImplementedException(); }
        public virtual string PathOnly(string FileWithPath) { throw new NotImplementedException(); }
        public virtual bool ReadAsciiForced(string Filename, ref string Content) { throw new NotImplementedException(); }
        public virtual string ReadAsciiForcedF(string Filename) { throw new NotImplementedException(); }
        public virtual bool ReadTextAuto(string Filename, ref string Content, bool Option) { throw new NotImplementedException(); }
        public virtual string[] ReadUnicodeFileIntoArray(string Filename) { throw new NotImplementedException(); }
        public virtual bool ReadUnicodeForced(string Filename, ref string Content) { throw new NotImplementedException(); }
        public virtual string ReadUnicodeForcedF(string Filename) { throw new NotImplementedException(); }
        public virtual void RemoveFilesMatchingExt(LibLorbeto.clsCollection<string> Files, string Extensions) { throw new NotImplementedException(); }
        public virtual string RemoveIllegalChars(string Filename) { throw new NotImplementedException(); }
        public virtual string RemoveLastFolder(string Path) { throw new NotImplementedException(); }
        public virtual void RunFile(string Filename, string Parameters = "") { throw new NotImplementedException(); }
        public virtual void RunFileHidden(string Filename, string WorkingFolder, string Parameters) { throw new NotImplementedException(); }
        public virtual string RunWithWaitAndRedirectOutput(string Program, string Arguments) { throw new NotImplementedException(); }
        public virtual string StripBadFileChar(string Filename) { throw new NotImplementedException(); }
        public virtual bool WriteAsciiForced(string Filename, string Text) { throw new NotImplementedException(); }
        public virtual bool WriteTextFile(string Filename, string Text, bool Append) { throw new NotImplementedException(); }
        public virtual bool WriteUnicodeForced(string Filename, string Text) { throw new NotImplementedException(); }
    }
}
