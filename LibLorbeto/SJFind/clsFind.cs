using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text.RegularExpressions;

namespace LibLorbeto.SJFind
{
    /// <summary>
    /// Finds text forwards or backwards in a string set by SetText, with case, whole-word and regex
    /// options read from CurrentFind at every call. The position is kept between calls, so the next
    /// Find goes on from the last match, also after SetText gives new text.
    /// </summary>
    public class clsFind
    {
        private FindOptions mOptions = new FindOptions();
        private string mText = "";
        private int mStartFrom = -1;
        private int mLastMatch = -1;
        private string mMatchValue = "";

        public FindOptions CurrentFind
        {
            get { return mOptions; }
            set { mOptions = value ?? new FindOptions(); }
        }

        /// <summary>Uses Options from now on; ResetPosition starts the next search afresh.</summary>
        public void SetupSearch(FindOptions Options, bool ResetPosition = false)
        {
            CurrentFind = Options;
            if (ResetPosition)
            {
                mStartFrom = -1;
                mLastMatch = -1;
                mMatchValue = "";
            }
        }

        public void SetText(string Text)
        {
            mText = Text ?? "";
        }

        /// <summary>
        /// The next search starts at Position (a caret). Searching forwards from the start of the
        /// last match skips that match, so a selected hit is not found again.
        /// </summary>
        public void SetStartFrom(int Position)
        {
            mStartFrom = Position;
        }

        /// <summary>
        /// Returns the 0-based position of the next match, or -1. FromStart searches from the start
        /// of the text (from its end when going backwards); otherwise from the set position or
        /// past the last match.
        /// </summary>
        public int Find(bool FromStart)
        {
            bool back = mOptions.Backwards;
            int start;
            if (FromStart) start = back ? mText.Length : 0;
            else if (mStartFrom >= 0)
            {
                start = mStartFrom;
                if (!back && start == mLastMatch && mMatchValue.Length > 0) start++;
            }
            else if (mLastMatch >= 0) start = back ? mLastMatch : mLastMatch + Math.Max(1, mMatchValue.Length);
            else start = back ? mText.Length : 0;
            mStartFrom = -1;

            Match found = null;
            Regex rx = BuildRegex();
            if (rx != null && start >= 0 && start <= mText.Length)
            {
                if (!back) found = rx.Match(mText, start);
                else
                    foreach (Match m in rx.Matches(mText))
                    {
                        if (m.Index >= start) break;
                        found = m;
                    }
            }
            if (found == null || !found.Success)
            {
                mLastMatch = back ? 0 : mText.Length;
                mMatchValue = "";
                return -1;
            }
            mLastMatch = found.Index;
            mMatchValue = found.Value;
            return found.Index;
        }

        private Regex BuildRegex()
        {
            string s = mOptions.SearchStringParsed;
            if (s.Length == 0) return null;
            string pattern = mOptions.UseRegex ? s : Regex.Escape(s);
            if (mOptions.WholeWord && !mOptions.UseRegex) pattern = @"(?<!\w)" + pattern + @"(?!\w)";
            var opts = RegexOptions.Multiline | (mOptions.Sensitive ? RegexOptions.None : RegexOptions.IgnoreCase | RegexOptions.CultureInvariant);
            try { return new Regex(pattern, opts); }
            catch (ArgumentException) { return null; }
        }

        /// <summary>Position of the last match, or where the search stopped when nothing was found.</summary>
        public int LastMatchLocation { get { return mLastMatch; } }

        /// <summary>The text the last match found, or "" when it found nothing.</summary>
        public string MatchValue { get { return mMatchValue; } }
    }
}
