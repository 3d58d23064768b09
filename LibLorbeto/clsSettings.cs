using System;
using System.Collections;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Text;

namespace LibLorbeto
{
    /// <summary>
    /// Settings kept in an ini-style text file, one "Name=Value" line each under a [Settings]
    /// header. Names are case-insensitive. Values are stored as invariant-culture text (colours as
    /// ARGB numbers); backslash, CR and LF are written as \\, \r and \n so multi-line values
    /// survive. A set is stored as Name_INDEX (its count) and Name_1 .. Name_n.
    /// </summary>
    public class clsSettings
    {
        private const string SectionName = "[Settings]";
        private const string IndexSuffix = "_INDEX";
        private Hashtable colSettings = new Hashtable(StringComparer.OrdinalIgnoreCase);
        private string mvarSettingsFile = "";

        /// <summary>Every entry, keyed by name; each value is a clsSetting.</summary>
        public Hashtable AllSettings
        {
            get { return colSettings; }
        }

        /// <summary>The file last loaded or saved.</summary>
        public string CurrentSettingsFile
        {
            get { return mvarSettingsFile; }
        }

        /// <summary>
        /// Returns the stored value converted to the default's type, or the default when the
        /// setting is missing or does not convert.
        /// </summary>
        public T sGet<T>(string SettingName, T DefaultValue)
        {
            clsSetting Sett = SettingName == null ? null : colSettings[SettingName] as clsSetting;
            if (Sett == null || Sett.Value == null) return DefaultValue;
            try
            {
                return (T)FromText(Convert.ToString(Sett.Value, CultureInfo.InvariantCulture), DefaultValue == null ? typeof(T) : DefaultValue.GetType());
            }
            catch
            {
                return DefaultValue;
            }
        }

        public void sSet(string SettingName, object Value)
        {
            if (string.IsNullOrEmpty(SettingName)) return;
            string s = ToText(Value);
            clsSetting Sett = colSettings[SettingName] as clsSetting;
            if (Sett == null)
                colSettings[SettingName] = new clsSetting(SettingName, s);
            else
                Sett.Value = s;
        }

        public bool isSettingPresent(string SettingName)
        {
            return SettingName != null && colSettings.ContainsKey(SettingName);
        }

        public void DeleteSettingByName(string SettingName)
        {
            if (SettingName != null) colSettings.Remove(SettingName);
        }

        public void DeleteAllSettings()
        {
            colSettings.Clear();
        }

        /// <summary>
        /// Replaces the settings in memory with those in the file. A missing or unreadable file
        /// leaves no settings and returns False; with Quiet the failure is not logged. The file
        /// becomes CurrentSettingsFile either way, so a later save creates it.
        /// </summary>
        public bool LoadSettings(string Filename, bool Quiet = false)
        {
            colSettings.Clear();
            mvarSettingsFile = Filename;
            try
            {
                if (!File.Exists(Filename))
                {
                    if (!Quiet) Globals.modGlobals.cLog.AddAction("Settings file not found: " + Filename);
                    return false;
                }
                foreach (string sLine in File.ReadAllLines(Filename, Encoding.UTF8))
                {
                    string Line = sLine.TrimStart();
                    if (Line.Length == 0 || Line.StartsWith("[") || Line.StartsWith(";")) continue;
                    int i = Line.IndexOf('=');
                    if (i <= 0) continue;
                    string Key = Line.Substring(0, i).Trim();
                    colSettings[Key] = new clsSetting(Key, Unescape(Line.Substring(i + 1)));
                }
                return true;
            }
            catch (Exception ex)
            {
                if (!Quiet) Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod());
                return false;
            }
        }

        /// <summary>Writes every setting, sorted by name, to the file (its folder is created).</summary>
        public void SaveSettings(string Filename)
        {
            try
            {
                ArrayList Keys = new ArrayList(colSettings.Keys);
                Keys.Sort(StringComparer.OrdinalIgnoreCase);
                StringBuilder sb = new StringBuilder();
                sb.AppendLine(SectionName);
                foreach (string Key in Keys)
                {
                    clsSetting Sett = (clsSetting)colSettings[Key];
                    sb.AppendLine(Sett.Key + "=" + Escape(Convert.ToString(Sett.Value, CultureInfo.InvariantCulture)));
                }
                string Folder = Path.GetDirectoryName(Path.GetFullPath(Filename));
                Directory.CreateDirectory(Folder);
                File.WriteAllText(Filename, sb.ToString(), Encoding.UTF8);
                mvarSettingsFile = Filename;
            }
            catch (Exception ex)
            {
                Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod());
            }
        }

        /// <summary>Adds Value at the end of the set unless the set already holds it.</summary>
        public void AddToSet(string SetName, string Value)
        {
            int Count = SetCount(SetName);
            for (int i = 1; i <= Count; i++)
            {
                if (string.Equals(Convert.ToString(ReadFromSet(SetName, i)), Value, StringComparison.Ordinal)) return;
            }
            sSet(SetName + "_" + (Count + 1), Value);
            sSet(SetName + IndexSuffix, Count + 1);
        }

        public void DeleteASet(string SetName)
        {
            int Count = SetCount(SetName);
            for (int i = 1; i <= Count; i++)
            {
                DeleteSettingByName(SetName + "_" + i);
            }
            DeleteSettingByName(SetName + IndexSuffix);
        }

        /// <summary>Removes every item equal to Value; the items after it move up.</summary>
        public void DeleteFromSetByValue(string SetName, string Value)
        {
            int Count = SetCount(SetName);
            ArrayList Kept = new ArrayList();
            for (int i = 1; i <= Count; i++)
            {
                string s = Convert.ToString(ReadFromSet(SetName, i));
                if (!string.Equals(s, Value, StringComparison.Ordinal)) Kept.Add(s);
            }
            if (Kept.Count == Count) return;
            DeleteASet(SetName);
            for (int i = 0; i < Kept.Count; i++)
            {
                sSet(SetName + "_" + (i + 1), Kept[i]);
            }
            sSet(SetName + IndexSuffix, Kept.Count);
        }

        /// <summary>The item at the 1-based Index, or Nothing past the end.</summary>
        public object ReadFromSet(string SetName, int Index)
        {
            clsSetting Sett = colSettings[SetName + "_" + Index] as clsSetting;
            return Sett == null ? null : Sett.Value;
        }

        public int SetCount(string SetName)
        {
            return sGet(SetName + IndexSuffix, 0);
        }

        private static string ToText(object Value)
        {
            if (Value == null) return "";
            if (Value is Color) return ((Color)Value).ToArgb().ToString(CultureInfo.InvariantCulture);
            if (Value is DateTime) return ((DateTime)Value).ToString("o", CultureInfo.InvariantCulture);
            return Convert.ToString(Value, CultureInfo.InvariantCulture);
        }

        private static object FromText(string s, Type T)
        {
            if (T == typeof(string) || T == typeof(object)) return s;
            if (T == typeof(bool))
            {
                bool b;
                if (bool.TryParse(s.Trim(), out b)) return b;
                return Convert.ToDouble(s.Trim(), CultureInfo.InvariantCulture) != 0;
            }
            if (T == typeof(Color))
            {
                int Argb;
                if (int.TryParse(s.Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, out Argb)) return Color.FromArgb(Argb);
                return ColorTranslator.FromHtml(s.Trim());
            }
            if (T == typeof(DateTime)) return DateTime.Parse(s, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind);
            if (T.IsEnum) return Enum.Parse(T, s.Trim(), true);
            if (T == typeof(int) || T == typeof(long) || T == typeof(short) || T == typeof(byte))
            {
                // A number stored with decimals (e.g. from a Decimal control) still reads as a whole number.
                return Convert.ChangeType(Math.Round(Convert.ToDecimal(s.Trim(), CultureInfo.InvariantCulture)), T, CultureInfo.InvariantCulture);
            }
            return Convert.ChangeType(s.Trim(), T, CultureInfo.InvariantCulture);
        }

        private static string Escape(string s)
        {
            return (s ?? "").Replace("\\", "\\\\").Replace("\r", "\\r").Replace("\n", "\\n");
        }

        private static string Unescape(string s)
        {
            StringBuilder sb = new StringBuilder(s.Length);
            for (int i = 0; i < s.Length; i++)
            {
                char c = s[i];
                if (c == '\\' && i + 1 < s.Length)
                {
                    char n = s[i + 1];
                    if (n == 'n') { sb.Append('\n'); i++; continue; }
                    if (n == 'r') { sb.Append('\r'); i++; continue; }
                    if (n == '\\') { sb.Append('\\'); i++; continue; }
                }
                sb.Append(c);
            }
            return sb.ToString();
        }
    }
}
