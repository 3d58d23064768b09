using System;
using System.ComponentModel;
using System.Linq;
using System.Net;
using System.Reflection;

namespace LibLorbeto.Updater
{
    /// <summary>
    /// Checks for and downloads a newer version of the program. The version file holds the newest
    /// version number on its first line (lines starting with "#" are skipped); the installer lies beside it under the name the caller
    /// gives. All requests go through the program's proxy settings.
    /// </summary>
    public class clsUpdater
    {
        public delegate void ShowOnLatestEventHandler(string Message);
        public event ShowOnLatestEventHandler ShowOnLatest;
        public delegate void ShowOnStatusEventHandler(string Progress, bool IsError);
        public event ShowOnStatusEventHandler ShowOnStatus;
        public delegate void BringFormToFrontEventHandler();
        public event BringFormToFrontEventHandler BringFormToFront;
        public delegate void DownloadedFileEventHandler();
        public event DownloadedFileEventHandler DownloadedFile;

        /// <summary>
        /// A request that gets no answer in this time fails, so a check never hangs the program.
        /// </summary>
        private const int TimeoutMs = 15000;

        private string mDownloadURL = "";
        private string mNewVersion = "";
        private WebClient mDownloader;

        public string DownloadURL
        {
            get { return mDownloadURL; }
        }

        public string NewVersion
        {
            get { return mNewVersion; }
        }

        /// <summary>
        /// Reads the newest version from UpdateURL and compares it with CurrentVersion. Unless
        /// SuppressForm, the updater form is brought up to show the outcome. When the version file
        /// cannot be read (no network, no server) the status says so and the exception goes to the
        /// caller, which reports it and goes on.
        /// </summary>
        public bool NewVersionAvailable(bool SuppressForm, string UpdateURL, string DetailsURL, string UpdateFilename, string SaveToFolder, string CurrentVersion, string CurrentAppName)
        {
            if (!SuppressForm) BringFormToFront?.Invoke();
            ShowOnStatus?.Invoke("Checking for a new version...", false);
            string versionFile;
            try
            {
                versionFile = ReadURL(UpdateURL);
            }
            catch (Exception ex)
            {
                string message = "Unable to check for a new version: " + ex.Message;
                ShowOnStatus?.Invoke(message, true);
                throw new WebException(message, ex);
            }

            mNewVersion = versionFile.Split(new[] { '\r', '\n' }).Select(l => l.Trim()).FirstOrDefault(l => l != "" && !l.StartsWith("#")) ?? "";
            mDownloadURL = UpdateURL.Substring(0, UpdateURL.LastIndexOf('/') + 1) + UpdateFilename;
            ShowOnLatest?.Invoke("Latest version: " + mNewVersion);

            bool isNewer = CompareVersions(mNewVersion, CurrentVersion) > 0;
            if (isNewer)
                ShowOnStatus?.Invoke(CurrentAppName + " " + mNewVersion + " is available", false);
            return isNewer;
        }

        /// <summary>
        /// The text of URL (the details file). When it cannot be read, the reason is returned in
        /// its place.
        /// </summary>
        public string ReadVersionInfo(string URL)
        {
            try
            {
                return ReadURL(URL);
            }
            catch (Exception ex)
            {
                Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod());
                return "Unable to read the version details: " + ex.Message;
            }
        }

        /// <summary>
        /// Starts downloading URL to DestFile; ShowOnStatus reports progress and errors,
        /// DownloadedFile the end.
        /// </summary>
        public void StartDownloadAsync(string URL, string DestFile)
        {
            CancelDownload();
            WebClient client = clsInternet.NewWebClient();
            client.DownloadProgressChanged += (object sender, DownloadProgressChangedEventArgs e) =>
                ShowOnStatus?.Invoke("Downloading: " + e.ProgressPercentage + "%", false);
            client.DownloadFileCompleted += (object sender, AsyncCompletedEventArgs e) =>
            {
                if (mDownloader == client) mDownloader = null;
                client.Dispose();
                if (e.Cancelled)
                    ShowOnStatus?.Invoke("Download cancelled", true);
                else if (e.Error != null)
                    ShowOnStatus?.Invoke("Download failed: " + e.Error.Message, true);
                else
                    DownloadedFile?.Invoke();
            };
            mDownloader = client;
            ShowOnStatus?.Invoke("Downloading...", false);
            client.DownloadFileAsync(new Uri(URL), DestFile);
        }

        public void CancelDownload()
        {
            if (mDownloader != null) mDownloader.CancelAsync();
        }

        /// <summary>
        /// Whether an automatic check is due, from the settings the updater form keeps:
        /// UpdateCheckV2Frequency (0 never, 1 at startup, 2 daily, 3 weekly, 4 monthly) and
        /// UpdateCheckV2Last (the date of the last check).
        /// </summary>
        public bool DoCheckNow()
        {
            clsSettings settings = Globals.modGlobals.cSettings;
            int frequency = settings.sGet("UpdateCheckV2Frequency", 0);
            if (frequency <= 0) return false;
            if (frequency == 1) return true;
            DateTime last;
            if (!DateTime.TryParse(settings.sGet("UpdateCheckV2Last", ""), out last)) return true;
            DateTime due = frequency == 2 ? last.AddDays(1) : frequency == 3 ? last.AddDays(7) : last.AddMonths(1);
            return DateTime.Now.Date >= due.Date;
        }

        private static string ReadURL(string URL)
        {
            HttpWebRequest request = (HttpWebRequest)WebRequest.Create(URL);
            request.Proxy = clsInternet.ProxyFromSettings();
            request.Timeout = TimeoutMs;
            request.ReadWriteTimeout = TimeoutMs;
            using (WebResponse response = request.GetResponse())
            using (var reader = new System.IO.StreamReader(response.GetResponseStream()))
            {
                return reader.ReadToEnd();
            }
        }

        /// <summary>
        /// Compares dotted version numbers part by part ("7.10" is newer than "7.9"); a missing or
        /// non-numeric part counts as 0.
        /// </summary>
        private static int CompareVersions(string A, string B)
        {
            string[] a = (A ?? "").Split('.');
            string[] b = (B ?? "").Split('.');
            for (int i = 0; i < Math.Max(a.Length, b.Length); i++)
            {
                int x, y;
                int.TryParse(i < a.Length ? a[i].Trim() : "0", out x);
                int.TryParse(i < b.Length ? b[i].Trim() : "0", out y);
                if (x != y) return x.CompareTo(y);
            }
            return 0;
        }
    }
}
