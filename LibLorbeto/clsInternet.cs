using System;
using System.ComponentModel;
using System.Net;
using System.Reflection;
using System.Threading;

namespace LibLorbeto
{
    /// <summary>
    /// Downloads files over HTTP, through the proxy chosen in the program's proxy settings.
    /// </summary>
    public class clsInternet
    {
        public delegate void ProgressEventHandler(string Message, InternetState State);
        /// <summary>
        /// Raised when an asynchronous download ends: SKTCLOSED when the file is saved, SKTERR
        /// with the reason when it failed.
        /// </summary>
        public event ProgressEventHandler Progress;

        /// <summary>
        /// Downloads running in this program, whichever instance started them.
        /// </summary>
        private static int mRunning;

        public bool Busy
        {
            get { return mRunning > 0; }
        }

        /// <summary>
        /// Downloads URL to LocalFile and waits for it. False, with the reason logged, when it
        /// fails. Raises no event.
        /// </summary>
        public bool DownloadFile(string URL, string LocalFile)
        {
            try
            {
                using (WebClient client = NewWebClient())
                {
                    client.DownloadFile(URL, LocalFile);
                }
                return true;
            }
            catch (Exception ex)
            {
                Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod());
                return false;
            }
        }

        /// <summary>
        /// Starts downloading URL to LocalFile and returns at once; Progress tells how it ended.
        /// </summary>
        public void DownloadFileAsync(string URL, string LocalFile)
        {
            WebClient client = NewWebClient();
            client.DownloadFileCompleted += (object sender, AsyncCompletedEventArgs e) =>
            {
                Interlocked.Decrement(ref mRunning);
                client.Dispose();
                if (e.Cancelled)
                    Progress?.Invoke("Download cancelled", InternetState.SKTERR);
                else if (e.Error != null)
                    Progress?.Invoke("Download failed: " + e.Error.Message, InternetState.SKTERR);
                else
                    Progress?.Invoke("Download finished", InternetState.SKTCLOSED);
            };
            Interlocked.Increment(ref mRunning);
            try
            {
                client.DownloadFileAsync(new Uri(URL), LocalFile);
            }
            catch
            {
                Interlocked.Decrement(ref mRunning);
                client.Dispose();
                throw;
            }
        }

        internal static WebClient NewWebClient()
        {
            return new WebClient { Proxy = ProxyFromSettings() };
        }

        /// <summary>
        /// The proxy the program's proxy settings name: ProxyType 0 the system's proxy, 1 (or no
        /// setting) a direct connection, 2 ProxyServer:ProxyPort with the stored user and password.
        /// </summary>
        internal static IWebProxy ProxyFromSettings()
        {
            clsSettings settings = Globals.modGlobals.cSettings;
            switch (settings.sGet("ProxyType", 1))
            {
                case 0:
                    return WebRequest.GetSystemWebProxy();
                case 2:
                    string server = settings.sGet("ProxyServer", "");
                    string port = settings.sGet("ProxyPort", "");
                    WebProxy proxy = port == "" ? new WebProxy(server) : new WebProxy(server, int.Parse(port));
                    string user = Globals.modGlobals.cDecrypt.DecryptWithUnwrap(settings.sGet("ProxyUsername", ""));
                    if (user != "")
                        proxy.Credentials = new NetworkCredential(user, Globals.modGlobals.cDecrypt.DecryptWithUnwrap(settings.sGet("ProxyPassword", "")));
                    return proxy;
                default:
                    return new WebProxy();
            }
        }
    }
}
