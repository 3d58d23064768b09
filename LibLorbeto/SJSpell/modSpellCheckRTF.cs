using System.Collections.Generic;
using System.Linq;

namespace LibLorbeto.SJSpell
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class modSpellCheckRTF
    {
        /// <summary>
        /// Where the misspelt words of Text are, in text order, checked with the program's speller
        /// (Globals.cSpell). Words are runs of letters, digits and apostrophes; punctuation and
        /// the invalid characters break them. Words with digits are not checked.
        /// </summary>
        public static LibLorbeto.clsCollection<LibLorbeto.clsTextMatch> SpellCheckPlainText(string Text)
        {
            clsSpell speller = Globals.modGlobals.cSpell;
            LibLorbeto.clsCollection<string> wrong = new LibLorbeto.clsCollection<string>();
            int i = 0;
            while (i < Text.Length)
            {
                int start = i;
                while (i < Text.Length && IsWordChar(speller, Text[i])) i++;
                string word = Text.Substring(start, i - start).Trim('\'', '\u2019');
                if (word != "" && !word.Any(char.IsDigit) && !wrong.Contains(word) && !speller.WordOK(word))
                    wrong.Add(word, word);
                if (i == start) i++;
            }

            LibLorbeto.clsCollection<LibLorbeto.clsTextMatch> result = new LibLorbeto.clsCollection<LibLorbeto.clsTextMatch>();
            if (wrong.Count() == 0) return result;
            foreach (LibLorbeto.clsTextMatch match in Globals.modGlobals.cText.GetWordLocations(Text, wrong, true).OrderBy(m => m.Loc))
                result.Add(match);
            return result;
        }

        private static bool IsWordChar(clsSpell Speller, char c)
        {
            return (char.IsLetterOrDigit(c) || c == '\'' || c == '\u2019') && !Speller.IsInvalidChar(c);
        }
    }
}
