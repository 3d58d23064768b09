namespace LibLorbeto.TaldeFen
{
    /// <summary>
    /// A mail server account, as the mail server form edits it. SJMail.clsServer is the same
    /// class under the name the account store uses; it derives from this one, so a server from the
    /// store can be handed to the form.
    /// </summary>
    public class clsServer
    {
        public string Title { get; set; } = "";
        public string Address { get; set; } = "";
        /// <summary>
        /// 0 means not set.
        /// </summary>
        public int Port { get; set; }
        public string Username { get; set; } = "";
        public string Password { get; set; } = "";
        public bool SSLRqd { get; set; }
        public bool AuthorisationRqd { get; set; }
        public bool DeleteOnRetrieve { get; set; }
        public bool StopAtLast { get; set; }
    }
}
