using System;
using System.Net;
using System.Net.Mail;
using System.Reflection;

namespace LibLorbeto.SJMail
{
    /// <summary>
    /// Sends mail over SMTP with System.Net.Mail.
    /// </summary>
    public class clsSendMailDotNet
    {
        /// <summary>
        /// Sends one message with the files in Attachments attached. Logs in only when Username is
        /// given. True when the server took the message; False, with the reason logged, otherwise.
        /// </summary>
        public bool SendMail(string Server, string Port, bool UseSSL, string Username, string Password, string FromName, string FromAddress, string ToName, string ToAddress, string Subject, string Body, LibLorbeto.clsCollection<string> Attachments)
        {
            try
            {
                using (SmtpClient client = new SmtpClient(Server, int.Parse(Port)))
                using (MailMessage message = new MailMessage(new MailAddress(FromAddress, FromName), new MailAddress(ToAddress, ToName)))
                {
                    client.EnableSsl = UseSSL;
                    if (!string.IsNullOrEmpty(Username))
                        client.Credentials = new NetworkCredential(Username, Password);
                    message.Subject = Subject;
                    message.Body = Body;
                    if (Attachments != null)
                    {
                        foreach (string file in Attachments)
                            message.Attachments.Add(new Attachment(file));
                    }
                    client.Send(message);
                }
                return true;
            }
            catch (Exception ex)
            {
                Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod());
                return false;
            }
        }
    }
}
