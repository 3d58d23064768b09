namespace LibLorbeto.SJMail
{
    /// <summary>
    /// A mail server account; the members are TaldeFen.clsServer's.
    /// </summary>
    public class clsServer : LibLorbeto.TaldeFen.clsServer
    {
    }
}
