using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.Epub
{
    /// <summary>One part (chapter file) of an e-book built by clsCreateEpub.</summary>
    public class clsEpubChapter
    {
        internal string ID = "";
        internal string Filename = "";
        internal string Title = "";
        internal string Content = "";
        /// <summary>No heading and no table-of-contents entry.</summary>
        internal bool Unsectioned;
        internal string BookShortCode = "";

        /// <summary>True for the story itself, False for front and back matter; the first narrative part is the book's start landmark.</summary>
        public bool NarrativeContent { get; set; } = true;
    }
}
