namespace LibLorbeto.SJMail
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class modGlobals
    {
        /// <summary>
        /// The program's mail account store: the clsAccounts it creates at start.
        /// </summary>
        public static clsAccounts cSMTPServers;
    }
}
