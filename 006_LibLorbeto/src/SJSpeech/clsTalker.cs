using System;

namespace LibLorbeto.SJSpeech
{
    /// <summary>
    /// The same talker as LibLorbetoWin.PeldaTor.clsTalker, under the name two callers use; once they
    /// name PeldaTor's, this copy goes. There is no speech engine: construction fails, as there.
    /// </summary>
    public class clsTalker
    {
        public clsTalker()
        {
            throw new Exception("Speech not available");
        }

        public void Say(string Text)
        {
        }
    }
}
