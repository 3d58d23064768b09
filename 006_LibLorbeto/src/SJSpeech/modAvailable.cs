namespace LibLorbeto.SJSpeech
{
    /// <summary>
    /// The same as LibLorbetoWin.PeldaTor.modAvailable, under the name one caller uses; once it
    /// names PeldaTor's, this copy goes.
    /// </summary>
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class modAvailable
    {
        /// <summary>
        /// There is no speech engine, so a talker cannot be made.
        /// </summary>
        public static bool SpeechAvailable()
        {
            return false;
        }
    }
}
