using System;

namespace LibLorbeto
{
    /// <summary>
    /// Builds and opens web links. All opening goes through WebSiteVisit.
    /// </summary>
    public class clsWww
    {
        /// <summary>
        /// The trailing slash is part of the base, so pages and the versions path are appended with no
        /// leading slash.
        /// </summary>
        private string LorbetoComURL = "http://www.lorbeto.com/";
        private string LorbetoComAuURL = "http://www.lorbeto.com.au/";

        /// <summary>
        /// To visit a website. URL - Destination web address or html file
        /// </summary>
        public void WebSiteVisit(string URL)
        {
            try
            {
                // Every failure is swallowed without logging, so callers get no sign that nothing
                // opened.
                Globals.modGlobals.cFile.RunFile(URL);
            }
            catch (Exception)
            {
                // View failed for some reason, just ignore it
            }
        }

        /// <summary>
        /// Takes a single page argument, returns the page on www.lorbeto.com
        /// </summary>
        /// <param name="Page">Eg "products/minoteur.html"</param>
        public void VisitLorbetoCom(string Page)
        {
            WebSiteVisit(LorbetoComURL + Page);
        }

        /// <summary>
        /// Takes a single page argument, returns it on .au domain
        /// </summary>
        public void VisitLorbetoComAu(string Page)
        {
            WebSiteVisit(LorbetoComAuURL + Page);
        }

        /// <summary>
        /// Generates a details.txt link based on prognameBeta_details.txt
        /// </summary>
        /// <returns>Link, eg 'http://www.lorbeto.com/versions/Spaceface_details.txt</returns>
        public string GenDetailsLink(string ProgName, bool Beta)
        {
            // With Progname "Tool" and Beta True the name is "ToolBeta_details.txt" under versions/.
            // GenVersionLink builds the matching _current.txt name, so the two must stay in step.
            return LorbetoComURL + "versions/" + ProgName + BetaString(Beta) + "_details.txt";
        }

        /// <summary>
        /// Generates our current version link based on prognameBeta_current.txt
        /// </summary>
        /// <returns>Link, eg 'http://www.lorbeto.com/versions/SpacefaceBeta_current.txt</returns>
        public string GenVersionLink(string ProgName, bool Beta)
        {
            return LorbetoComURL + "versions/" + ProgName + BetaString(Beta) + "_current.txt";
        }

        /// <summary>
        /// Adds the Beta string if Beta. No separator is added, so "Tool" becomes "ToolBeta", the
        /// form both link builders rely on.
        /// </summary>
        private string BetaString(bool Beta)
        {
            if (Beta)
                return "Beta";
            else
                return "";
        }
    }
}
