using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;

namespace LibLorbeto
{
    /// <summary>
    /// Language files: each *.txt in the Languages folder under the program's folder (except
    /// Template.txt) is one language, titled by its file name. An entry is a line
    /// "English text||translation", with "^m" standing for a line break; other lines ("# form"
    /// headers, notes) are skipped. English is the built-in language and needs no file.
    /// </summary>
    public class clsLang
    {
        private const string English = "English";
        private const string TemplateName = "Template.txt";
        private string mFolder = "";
        private string mLoaded = "";
        private readonly Dictionary<string, string> mTranslations = new Dictionary<string, string>(StringComparer.Ordinal);

        /// <summary>"English" unless a language file is loaded.</summary>
        public virtual string CurrentLanguage { get { return mLoaded.Length == 0 ? English : mLoaded; } }

        public virtual string LanguagesFolder { get { return mFolder; } }

        public virtual string LoadedLanguageName { get { return CurrentLanguage; } }

        /// <summary>The text as a language-file key: "||" would end the key early, so it becomes "|", and tabs become spaces.</summary>
        public virtual string FilterString(string Text)
        {
            if (Text == null) return "";
            string r = Text.Replace("\t", " ");
            while (r.Contains("||")) r = r.Replace("||", "|");
            return r;
        }

        /// <summary>
        /// Rewrites every language file in the order of Template.txt: each template entry takes
        /// the file's translation for it (or none), and translations the template no longer has
        /// are kept at the end.
        /// </summary>
        public virtual void ForceConformLanguageFiles()
        {
            string template = Path.Combine(mFolder, TemplateName);
            if (!File.Exists(template)) return;
            string[] templateLines = File.ReadAllLines(template);
            foreach (string file in LanguageFiles())
            {
                var existing = ReadEntries(file);
                var used = new HashSet<string>(StringComparer.Ordinal);
                var sb = new StringBuilder();
                foreach (string line in templateLines)
                {
                    int sep = line.IndexOf("||", StringComparison.Ordinal);
                    if (sep < 0) { sb.Append(line).Append("\r\n"); continue; }
                    string key = line.Substring(0, sep);
                    string value;
                    existing.TryGetValue(key, out value);
                    used.Add(key);
                    sb.Append(key).Append("||").Append(value ?? "").Append("\r\n");
                }
                var extra = existing.Where(x => !used.Contains(x.Key)).ToList();
                if (extra.Count > 0)
                {
                    sb.Append("\r\n# Not in the template\r\n\r\n");
                    foreach (var x in extra) sb.Append(x.Key).Append("||").Append(x.Value).Append("\r\n");
                }
                File.WriteAllText(file, sb.ToString(), Encoding.Unicode);
            }
        }

        /// <summary>The loaded translation of Text (or Text itself), followed by Suffix.</summary>
        public virtual string GetTranslation(string Text, string Suffix = "")
        {
            if (Text == null) Text = "";
            string result = Text;
            if (mTranslations.Count > 0)
            {
                string key = FilterString(Text.Trim()).Replace("\r\n", "^m");
                string value;
                if (key.Length > 0 && mTranslations.TryGetValue(key, out value)) result = value.Replace("^m", "\r\n");
            }
            return result + Suffix;
        }

        /// <summary>Finds the languages in AppPath's Languages folder.</summary>
        public virtual void Init(string AppPath)
        {
            mFolder = Path.Combine(AppPath ?? "", "Languages");
            colLanguages.Clear();
            foreach (string file in LanguageFiles().OrderBy(x => x, StringComparer.OrdinalIgnoreCase))
                colLanguages.Add(Path.GetFileNameWithoutExtension(file));
        }

        public virtual int LanguageCount() { return Enumerable.Count(colLanguages); }

        /// <summary>Title of language Index (1 to LanguageCount); "" outside that range.</summary>
        public virtual string LanguageTitle(int Index)
        {
            if (Index < 1 || Index > LanguageCount()) return "";
            return colLanguages.ElementAt(Index - 1);
        }

        /// <summary>0 is English; 1 to LanguageCount load that language.</summary>
        public virtual void SetLanguage(int LanguageIndex)
        {
            SetLanguage(LanguageIndex == 0 ? English : LanguageTitle(LanguageIndex));
        }

        /// <summary>Loads the language titled LanguageID; English, or a title with no file, leaves the texts untranslated.</summary>
        public virtual void SetLanguage(string LanguageID)
        {
            mTranslations.Clear();
            colLoadedLanguage.Clear();
            mLoaded = "";
            string title = colLanguages.FirstOrDefault(x => string.Equals(x, LanguageID, StringComparison.OrdinalIgnoreCase));
            if (title == null || string.Equals(title, English, StringComparison.OrdinalIgnoreCase)) return;
            string file = Path.Combine(mFolder, title + ".txt");
            if (!File.Exists(file)) return;
            foreach (var x in ReadEntries(file))
            {
                if (x.Value.Length == 0) continue;
                mTranslations[x.Key] = x.Value;
                colLoadedLanguage.Add(x.Value.Replace("^m", "\r\n"), x.Key);
            }
            mLoaded = title;
        }

        private IEnumerable<string> LanguageFiles()
        {
            if (mFolder.Length == 0 || !Directory.Exists(mFolder)) return new string[0];
            return Directory.GetFiles(mFolder, "*.txt").Where(x => !string.Equals(Path.GetFileName(x), TemplateName, StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>The "key||translation" lines of a file in file order; the first entry for a key wins.</summary>
        private static Dictionary<string, string> ReadEntries(string File)
        {
            var result = new Dictionary<string, string>(StringComparer.Ordinal);
            foreach (string line in System.IO.File.ReadAllLines(File))
            {
                if (line.StartsWith("#")) continue;
                int sep = line.IndexOf("||", StringComparison.Ordinal);
                if (sep <= 0) continue;
                string key = line.Substring(0, sep);
                if (!result.ContainsKey(key)) result.Add(key, line.Substring(sep + 2).TrimEnd());
            }
            return result;
        }

        public clsCollection<string> colLanguages = new clsCollection<string>();
        public clsCollection<string> colLoadedLanguage = new clsCollection<string>();
    }
}
