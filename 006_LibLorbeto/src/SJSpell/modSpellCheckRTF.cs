using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJSpell
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class modSpellCheckRTF
    {
        public static LibLorbeto.clsCollection<LibLorbeto.clsTextMatch> SpellCheckPlainText(string Text) { throw new NotImplementedException(); }
    }
}
