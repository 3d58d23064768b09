using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsLang
    {
        public virtual string CurrentLanguage { get { throw new NotImplementedException(); } }
        public virtual string LanguagesFolder { get { throw new NotImplementedException(); } }
        public virtual string LoadedLanguageName { get { throw new NotImplementedException(); } }
        public virtual string FilterString(string Text) { throw new NotImplementedException(); }
        public virtual void ForceConformLanguageFiles() { throw new NotImplementedException(); }
        public virtual string GetTranslation(string Text, string Suffix = "") { throw new NotImplementedException(); }
        public virtual void Init(string AppPath) { throw new NotImplementedException(); }
        public virtual int LanguageCount() { throw new NotImplementedException(); }
        public virtual string LanguageTitle(int Index) { throw new NotImplementedException(); }
        public virtual void SetLanguage(int LanguageIndex) { throw new NotImplementedException(); }
        public virtual void SetLanguage(string LanguageID) { throw new NotImplementedException(); }
        public clsCollection<string> colLanguages = new clsCollection<string>();
        public clsCollection<string> colLoadedLanguage = new clsCollection<string>();
    }
}
