using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJSpell
{
    public class clsSpell
    {
        public bool InitDict(string DataPath) { throw new NotImplementedException(); }
        public void OverridePath(string Path) { throw new NotImplementedException(); }
        public void ReloadCustomDict() { throw new NotImplementedException(); }
        public void AddWordToCustomDict(string Word, bool Option = false) { throw new NotImplementedException(); }
        public bool WordOK(string Word) { throw new NotImplementedException(); }
        public string CleanPunctuationF(string Word) { throw new NotImplementedException(); }
        public void UpdateInvalidChars(string Chars) { throw new NotImplementedException(); }
        public string DictKey(string Filename) { throw new NotImplementedException(); }
        public bool DictAvailable { get { throw new NotImplementedException(); } }
        public string DictPath { get { throw new NotImplementedException(); } }
        public string DictionaryFolder { get { throw new NotImplementedException(); } }
        public string CustomDictFile { get { throw new NotImplementedException(); } }
        public string DictSettingTitle { get { throw new NotImplementedException(); } }
        public LibLorbeto.clsCollection<clsDict> Dicts { get { throw new NotImplementedException(); } }
    }
}
