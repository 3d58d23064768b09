using System.Collections.Generic;

namespace LibLorbeto.SJSpell
{
    /// <summary>
    /// One word-list dictionary file of the Dict folder.
    /// </summary>
    public class clsDict
    {
        /// <summary>
        /// Only active dictionaries are consulted.
        /// </summary>
        public bool Active { get; set; } = true;
        public string Filename { get; set; } = "";

        internal HashSet<string> Words = new HashSet<string>();
    }
}
