using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.Epub
{
    public class clsCreateEpub
    {
        public void Clear() { throw new NotImplementedException(); }
        public clsEpubChapter AddPart(string ID, string Filename, string Title, string Content, bool IsUnsectioned, string BookShortCode, bool Option) { throw new NotImplementedException(); }
        public clsEpubChapter AddPart(string ID, string Title, string Content, bool SuppressChapterTitle) { throw new NotImplementedException(); }
        public string CreateHTML(string Encoding, string CSS, string HtmlHead, string Title, string Author) { throw new NotImplementedException(); }
        public bool Create(string ExportFolder, string Filename, string CSS, string Title, string Language, string ISBN, string AuthorSort, string Author, string CoverFile, string Extra1 = "", string Extra2 = "", string Extra3 = "", string Extra4 = "") { throw new NotImplementedException(); }
    }
}
