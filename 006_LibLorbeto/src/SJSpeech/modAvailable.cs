using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LibLorbeto.SJSpeech
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class modAvailable
    {
        public static bool SpeechAvailable() { throw new NotImplementedException(); }
    }
}
