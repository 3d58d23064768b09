using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJSpeech
{
    public class clsTalker
    {
        public void Say(string Text) { throw new NotImplementedException(); }
    }
}
