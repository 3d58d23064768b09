using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;

namespace LibLorbeto.SJSpell
{
    /// <summary>
    /// Spell checking against word-list dictionaries: every .txt file in the Dict folder is one
    /// dictionary, one word a line (anything after a "/" on the line is ignored). Words the user
    /// adds go to the custom dictionary file in the data folder.
    /// </summary>
    public class clsSpell
    {
        private string mOverridePath = "";
        private string mDataPath = "";
        private string mInvalidChars = "";
        private LibLorbeto.clsCollection<clsDict> mDicts = new LibLorbeto.clsCollection<clsDict>();
        private HashSet<string> mCustomWords = new HashSet<string>();

        /// <summary>
        /// Loads the dictionaries of the Dict folder (DataPath\Dict unless OverridePath named
        /// another) and the custom dictionary. A dictionary whose key is in the setting set
        /// DictSettingTitle starts inactive. True when at least one dictionary was found.
        /// </summary>
        public bool InitDict(string DataPath)
        {
            mDataPath = DataPath;
            clsSettings settings = Globals.modGlobals.cSettings;
            HashSet<string> inactive = new HashSet<string>();
            for (int i = 1; i <= settings.SetCount(DictSettingTitle); i++)
                inactive.Add(settings.ReadFromSet(DictSettingTitle, i).ToString());

            mDicts = new LibLorbeto.clsCollection<clsDict>();
            if (Directory.Exists(DictPath))
            {
                foreach (string file in Directory.GetFiles(DictPath, "*.txt").OrderBy(f => f, StringComparer.OrdinalIgnoreCase))
                {
                    clsDict dict = new clsDict { Filename = file, Active = !inactive.Contains(DictKey(file)) };
                    dict.Words = ReadWordList(file);
                    mDicts.Add(dict, DictKey(file));
                }
            }
            ReloadCustomDict();
            return mDicts.Count() > 0;
        }

        public void OverridePath(string Path)
        {
            mOverridePath = Path;
        }

        public void ReloadCustomDict()
        {
            mCustomWords = File.Exists(CustomDictFile) ? ReadWordList(CustomDictFile) : new HashSet<string>();
        }

        /// <summary>
        /// Adds Word to the custom dictionary and its file, unless it is there already. No caller
        /// passes True for Option, whose meaning is not known.
        /// </summary>
        public void AddWordToCustomDict(string Word, bool Option = false)
        {
            Word = (Word ?? "").Trim();
            if (Word == "" || mCustomWords.Contains(Word)) return;
            try
            {
                Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(CustomDictFile)));
                File.AppendAllText(CustomDictFile, Word + Environment.NewLine);
                mCustomWords.Add(Word);
            }
            catch (Exception ex)
            {
                Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod());
            }
        }

        /// <summary>
        /// True when Word is in the custom dictionary or an active dictionary, as written or in
        /// lower case (so a capital at the start of a sentence passes). With no dictionary
        /// loaded every word passes.
        /// </summary>
        public bool WordOK(string Word)
        {
            string w = (Word ?? "").Trim().Replace('\u2019', '\'');
            if (w == "" || !DictAvailable) return true;
            return Known(w) || Known(w.ToLower());
        }

        private bool Known(string Word)
        {
            if (mCustomWords.Contains(Word)) return true;
            foreach (clsDict dict in mDicts)
            {
                if (dict.Active && dict.Words.Contains(Word)) return true;
            }
            return false;
        }

        /// <summary>
        /// Word without the punctuation, symbols, spaces and invalid characters at either end.
        /// </summary>
        public string CleanPunctuationF(string Word)
        {
            string w = Word ?? "";
            int start = 0, end = w.Length;
            while (start < end && IsPunctuation(w[start])) start++;
            while (end > start && IsPunctuation(w[end - 1])) end--;
            return w.Substring(start, end - start);
        }

        /// <summary>
        /// Characters that count as punctuation besides the usual ones: they are cleaned from
        /// words and break words apart.
        /// </summary>
        public void UpdateInvalidChars(string Chars)
        {
            mInvalidChars = Chars ?? "";
        }

        private bool IsPunctuation(char c)
        {
            return char.IsPunctuation(c) || char.IsSymbol(c) || char.IsWhiteSpace(c) || IsInvalidChar(c);
        }

        internal bool IsInvalidChar(char c)
        {
            return mInvalidChars.IndexOf(c) >= 0;
        }

        /// <summary>
        /// A dictionary's key: its file name with path and without extension.
        /// </summary>
        public string DictKey(string Filename)
        {
            int dot = Filename.LastIndexOf('.');
            return dot > Math.Max(Filename.LastIndexOf('/'), Filename.LastIndexOf('\\')) ? Filename.Substring(0, dot) : Filename;
        }

        /// <summary>
        /// True when an active dictionary holds any word.
        /// </summary>
        public bool DictAvailable
        {
            get { return mDicts.Any(d => d.Active && d.Words.Count > 0); }
        }

        public string DictPath
        {
            get { return mOverridePath != "" ? mOverridePath : Path.Combine(mDataPath, "Dict"); }
        }

        public string DictionaryFolder
        {
            get { return DictPath; }
        }

        public string CustomDictFile
        {
            get { return Path.Combine(mDataPath, "CustomDictionary.txt"); }
        }

        /// <summary>
        /// The setting set that lists the keys of inactive dictionaries.
        /// </summary>
        public string DictSettingTitle
        {
            get { return "InactiveDictionaries"; }
        }

        /// <summary>
        /// Keyed by DictKey.
        /// </summary>
        public LibLorbeto.clsCollection<clsDict> Dicts
        {
            get { return mDicts; }
        }

        private static HashSet<string> ReadWordList(string Filename)
        {
            HashSet<string> words = new HashSet<string>();
            foreach (string line in File.ReadLines(Filename))
            {
                int slash = line.IndexOf('/');
                string word = (slash >= 0 ? line.Substring(0, slash) : line).Trim().Replace('\u2019', '\'');
                if (word != "") words.Add(word);
            }
            return words;
        }
    }
}
