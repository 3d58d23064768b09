using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJFind
{
    /// <summary>What to look for and how: the find dialog fills one and clsFind reads it on every search.</summary>
    public class FindOptions
    {
        public void CopyFrom(FindOptions Source)
        {
            if (Source == null) return;
            Direction = Source.Direction;
            FindType = Source.FindType;
            EnteredSearchString = Source.EnteredSearchString;
            ReplaceWith = Source.ReplaceWith;
            Sensitive = Source.Sensitive;
            UseRegex = Source.UseRegex;
            WholeWord = Source.WholeWord;
        }

        public SearchDirection Direction { get; set; } = SearchDirection.Down;
        public FindType FindType { get; set; } = FindType.Find;
        public string EnteredSearchString { get; set; } = "";

        /// <summary>
        /// The entered string as searched for: outside regex mode "^p" stands for a line break and
        /// "^t" for a tab.
        /// </summary>
        public string SearchStringParsed
        {
            get
            {
                string s = EnteredSearchString ?? "";
                if (UseRegex) return s;
                return s.Replace("^p", "\n").Replace("^t", "\t");
            }
        }

        public string ReplaceWith { get; set; } = "";
        public bool Sensitive { get; set; }
        public bool UseRegex { get; set; }
        public bool WholeWord { get; set; }

        /// <summary>Up, Backward, eBackwards, sdBackwards and Previous search towards the start.</summary>
        internal bool Backwards
        {
            get
            {
                return Direction == SearchDirection.Up || Direction == SearchDirection.Backward || Direction == SearchDirection.eBackwards
                    || Direction == SearchDirection.sdBackwards || Direction == SearchDirection.Previous;
            }
        }
    }
}
