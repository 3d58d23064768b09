/*
 * Turns a book title, author line or ISBN into an Amazon book search and opens it through
 * Globals.modGlobals.cWWW. SeekOnAmazon cleans the text, drops short words and words with digits
 * unless the input is an ISBN, percent-encodes the result and sends AssociatesID as the tag
 * parameter. Any exception is logged through cLog rather than thrown.
 */
using System;
using Microsoft.VisualBasic;

namespace LibLorbeto
{
    public class clsAmazon
    {
        public void SeekOnAmazon(string SearchString, bool IsNotISBN, string AssociatesID)
        {
            try
            {
                // Brackets, hyphens, commas and the ConstPublic.ascii_DblQuote text all become
                // spaces, so an ISBN such as 0-441-17271-7 becomes the groups 0 441 17271 7.
                SearchString = Strings.Replace(SearchString, "[", " ");
                SearchString = Strings.Replace(SearchString, "]", " ");
                SearchString = Strings.Replace(SearchString, "-", " ");
                SearchString = Strings.Replace(SearchString, ",", " ");
                SearchString = Strings.Replace(SearchString, ConstPublic.ascii_DblQuote, " ");
                // Only the lower-case whole word by is removed, as in a title followed by its
                // author, because the pattern is case-sensitive.
                SearchString = System.Text.RegularExpressions.Regex.Replace(SearchString, @"\bby\b", " ");
                while (Strings.InStr(SearchString, "  ") > 0)
                    SearchString = Strings.Replace(SearchString, "  ", " ");
                SearchString = Strings.Trim(SearchString);

                if (IsNotISBN)
                {
                    string[] strSplit = Strings.Split(SearchString, " ");
                    // A word of three or fewer characters, or one holding any digit, is blanked.
                    // For example, Dune 1965 Herbert joins back as Dune, two spaces, Herbert,
                    // which the loop after the join collapses to Dune Herbert.
                    for (int i = 0; i < strSplit.Length; i++)
                    {
                        if (Strings.Len(strSplit[i]) <= 3)
                            strSplit[i] = "";
                        else if (strSplit[i] != "")
                        {
                            for (int j = 0; j <= 9; j++)
                            {
                                if (Strings.InStr(strSplit[i], j.ToString()) > 0)
                                {
                                    strSplit[i] = "";
                                    break;
                                }
                            }
                        }
                    }
                    SearchString = Strings.Join(strSplit);
                }

                while (Strings.InStr(SearchString, "  ") > 0)
                    SearchString = Strings.Replace(SearchString, "  ", " ");
                // The search terms are percent-encoded as a single query value.
                SearchString = Uri.EscapeDataString(SearchString);
                Globals.modGlobals.cWWW.WebSiteVisit("http://www.amazon.com/gp/search?ie=UTF8&keywords=" + SearchString + "&tag=" + AssociatesID + "&index=books&linkCode=ur2&camp=1789&creative=9325");
            }
            catch (Exception ex)
            {
                Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod());
            }
        }
    }
}
