using System;
using System.IO;
using System.Net;
using System.Reflection;
using System.Text;

namespace LibLorbeto
{
    public class clsHttp
    {
        /// <summary>
        /// Posts PostData (already URL-encoded form fields) to URL through the program's proxy.
        /// True when the server accepts it; False, with the reason logged, otherwise.
        /// </summary>
        public bool SubmitPOST(string URL, string PostData)
        {
            try
            {
                HttpWebRequest request = (HttpWebRequest)WebRequest.Create(URL);
                request.Method = "POST";
                request.ContentType = "application/x-www-form-urlencoded";
                request.Proxy = clsInternet.ProxyFromSettings();
                request.Timeout = 30000;
                byte[] body = Encoding.UTF8.GetBytes(PostData);
                request.ContentLength = body.Length;
                using (Stream s = request.GetRequestStream())
                {
                    s.Write(body, 0, body.Length);
                }
                using (HttpWebResponse response = (HttpWebResponse)request.GetResponse())
                {
                    return (int)response.StatusCode < 300;
                }
            }
            catch (Exception ex)
            {
                Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod());
                return false;
            }
        }
    }
}
