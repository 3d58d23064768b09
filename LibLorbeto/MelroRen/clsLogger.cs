namespace LibLorbeto.MelroRen
{
    /// <summary>Passes the conversion messages on to the program's log.</summary>
    public class clsLogger
    {
        public void Log(string Message)
        {
            Globals.modGlobals.cLog.Add(Message);
        }
    }
}
