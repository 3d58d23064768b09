using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto
{
    public class clsText
    {
        public virtual string AddDoubleQuotes(string Text) { throw new NotImplementedException(); }
        public virtual string AddQuotes(string Text) { throw new NotImplementedException(); }
        public virtual string CRLF2LF(string Text) { throw new NotImplementedException(); }
        public virtual string CRLFToSpaces(string Text) { throw new NotImplementedException(); }
        public virtual string CollectionToDelimitedString(clsCollection<int> Items, string Delimiter) { throw new NotImplementedException(); }
        public virtual bool ContainsWholeWord(string Text, string Word) { throw new NotImplementedException(); }
        public virtual string ConvertFancyQuotes(string Text) { throw new NotImplementedException(); }
        public virtual int CountStringInString(string Text, string Find, LibLorbeto.Compat.CompatStd.CompareMethod Compare) { throw new NotImplementedException(); }
        public virtual string EatJunkFromBothEnds(string Text) { throw new NotImplementedException(); }
        public virtual int FindFirst(string Text, string AnyOfChars) { throw new NotImplementedException(); }
        public virtual clsCollection<clsTextMatch> GetWordLocations(string Text, clsCollection<string> Words, bool WholeWordsOnly) { throw new NotImplementedException(); }
        public virtual string KeepStringAfter(string Text, string Marker, bool Option) { throw new NotImplementedException(); }
        public virtual string NameToSurnameFirst(string Name) { throw new NotImplementedException(); }
        public virtual string RemoveAll(string Text, string[] ToRemove) { throw new NotImplementedException(); }
        public virtual string RemoveAllPunctuation(string Text) { throw new NotImplementedException(); }
        public virtual string RemoveAllPunctuationNEW(string Text) { throw new NotImplementedException(); }
        public virtual string RemoveAllSpaces(string Text) { throw new NotImplementedException(); }
        public virtual string RemoveCRLFFromEndF(string Text) { throw new NotImplementedException(); }
        public virtual string RemoveCRLFFromStartF(string Text) { throw new NotImplementedException(); }
        public virtual string RemoveDblCRLF(string Text) { throw new NotImplementedException(); }
        public virtual string RemoveDblLF(string Text) { throw new NotImplementedException(); }
        public virtual string RemoveDblSpaces(string Text) { throw new NotImplementedException(); }
        public virtual string RemoveDoubleLineFeeds(string Text) { throw new NotImplementedException(); }
        public virtual string RemoveLFFromEndF(string Text) { throw new NotImplementedException(); }
        public virtual string RemoveNonAlphaNumericF(string Text, bool Option1, bool Option2) { throw new NotImplementedException(); }
        public virtual string RemoveNonAlphaNumericF(string Text, string KeepChars) { throw new NotImplementedException(); }
        public virtual string RemoveQuotes(string Text) { throw new NotImplementedException(); }
        public virtual string ReplaceAlternatingMarkers(string Text, string Marker, string OpenReplacement, string CloseReplacement) { throw new NotImplementedException(); }
        public virtual string SentenceCase(string Text) { throw new NotImplementedException(); }
        public virtual string[] Split(string Text, string Delimiter, bool Option) { throw new NotImplementedException(); }
        public virtual bool StringContains(string Text, string Find) { throw new NotImplementedException(); }
        public virtual bool StringsEqual(string String1, string String2) { throw new NotImplementedException(); }
        public virtual string StripCRLF(string Text) { throw new NotImplementedException(); }
        public virtual string StripCRLFFromEnd(string Text) { throw new NotImplementedException(); }
        public virtual string StripDblQuotes(string Text) { throw new NotImplementedException(); }
        public virtual string[] TextStringToArray(string Text, string Delimiter = "\n", bool Option = false) { throw new NotImplementedException(); }
        public virtual string TrimNull(string Text) { throw new NotImplementedException(); }
        public virtual int Wordcount(string Text, bool Option, bool HyphenatedEqualsOneWord = false) { throw new NotImplementedException(); }
    }
}
