using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;
using System.Text.RegularExpressions;

namespace LibLorbeto
{
    /// <summary>
    /// Builds a report as an HTML page: titles, text, tables of rows and cells, a footer; then
    /// writes it to a file and opens that with the system's viewer. Text and cell content go in as
    /// HTML; the callers mark it up themselves (Bold, Italic, &lt;br&gt;).
    /// </summary>
    public class clsReport
    {
        private readonly string mName;
        private readonly StringBuilder mBody = new StringBuilder();
        private int mBorder = 1;
        private string mWidth = Globals.modGlobals.cSettings.sGet("ReportWidth", 790).ToString();

        public clsReport(string ReportName)
        {
            mName = ReportName ?? "";
        }

        private void Add(string HTML)
        {
            mBody.Append(HTML).Append("\r\n");
        }

        public void AddBR(int Count = 1)
        {
            for (int x = 0; x < Count; x++) mBody.Append("<br />");
            mBody.Append("\r\n");
        }

        /// <summary>An empty cell gets a non-breaking space so its borders show.</summary>
        public void AddCell(string Content = "", string Attributes = "")
        {
            Add("<td" + Attr(Attributes) + ">" + (string.IsNullOrEmpty(Content) ? "&nbsp;" : Content) + "</td>");
        }

        public void AddCentered(string Text)
        {
            Add("<p class='centered'>" + Text + "</p>");
        }

        /// <summary>A rule, then Text and the date the report was made, centred.</summary>
        public void AddFooter(string Text)
        {
            Add("<hr />");
            Add("<p class='footer'>" + Text + " - " + DateTime.Now.ToString("d") + "</p>");
        }

        public void AddGreyCell(string Content, string Attributes = "")
        {
            Add("<td class='grey'" + Attr(Attributes) + ">" + (string.IsNullOrEmpty(Content) ? "&nbsp;" : Content) + "</td>");
        }

        /// <summary>Shows Filename (a path of its own, or one in Folder); nothing when there is no file name.</summary>
        public void AddImage(string Folder, string Filename)
        {
            if (string.IsNullOrEmpty(Filename)) return;
            string path = Path.IsPathRooted(Filename) || string.IsNullOrEmpty(Folder) ? Filename : Path.Combine(Folder, Filename);
            string src;
            try { src = new Uri(Path.GetFullPath(path)).AbsoluteUri; }
            catch (Exception) { src = path; }
            Add("<img src=\"" + src + "\" alt=\"\" style=\"max-width: 100%;\" />");
        }

        public void AddRawHTML(string HTML)
        {
            Add(HTML);
        }

        /// <summary>ConvertLineBreaks turns each line break in Text into &lt;br /&gt;.</summary>
        public void AddText(string Text, bool ConvertLineBreaks)
        {
            Text = Text ?? "";
            if (ConvertLineBreaks) Text = Regex.Replace(Text, "\r\n|\r|\n", "<br />\r\n");
            Add(Text);
        }

        /// <summary>The report's name as a centred heading.</summary>
        public void AddTitle()
        {
            Add("<h1 class='centered'>" + new clsHTML().TextToHtmlConst(mName) + "</h1>");
        }

        public string Bold(string Text) { return "<b>" + Text + "</b>"; }

        public string Italic(string Text) { return "<i>" + Text + "</i>"; }

        /// <summary>Cell attribute for a heading cell.</summary>
        public string Class_Header { get { return "class='header'"; } }

        public void CloseCell() { Add("</td>"); }

        public void CloseRow() { Add("</tr>"); }

        public void CloseTable() { Add("</table>"); }

        /// <summary>Writes the page to Filename (UTF-8) and opens it.</summary>
        public void CreateAndShow(string Filename)
        {
            File.WriteAllText(Filename, ReportContent, new UTF8Encoding(false));
            Globals.modGlobals.cFile.RunFile(Filename);
        }

        /// <summary>Names the file after the report, in Folder, then writes and opens it.</summary>
        public void GenFilenameCreateAndShow(string Folder)
        {
            string name = Regex.Replace(mName, "[\\\\/:*?\"<>|]", "").Trim();
            if (name.Length == 0) name = "Report";
            if (!string.IsNullOrEmpty(Folder)) Directory.CreateDirectory(Folder);
            CreateAndShow(Path.Combine(Folder ?? "", name + ".html"));
        }

        public void OpenCell(string Attributes = "") { Add("<td" + Attr(Attributes) + ">"); }

        public void OpenRow(string Attributes = "") { Add("<tr" + Attr(Attributes) + ">"); }

        /// <summary>The table takes the border and width set before it.</summary>
        public void OpenTable(string Attributes = "")
        {
            Add("<table border='" + mBorder + "' width='" + mWidth + "'" + Attr(Attributes) + ">");
        }

        public void PageBreak() { Add(PageBreakCode); }

        public string PageBreakCode { get { return "<div style='page-break-after: always;'></div>"; } }

        /// <summary>The whole page as it stands.</summary>
        public string ReportContent
        {
            get
            {
                var sb = new StringBuilder();
                sb.Append("<!DOCTYPE html>\r\n<html>\r\n<head>\r\n<meta charset=\"utf-8\">\r\n");
                sb.Append("<title>").Append(new clsHTML().TextToHtmlConst(mName)).Append("</title>\r\n");
                sb.Append("<style type=\"text/css\">\r\n");
                sb.Append("body { font-family: sans-serif; font-size: 10pt; }\r\n");
                sb.Append("table { border-collapse: collapse; }\r\n");
                sb.Append("td { vertical-align: top; }\r\n");
                sb.Append(".centered { text-align: center; }\r\n");
                sb.Append(".header { background-color: #E0E0E0; }\r\n");
                sb.Append(".grey { background-color: #D3D3D3; }\r\n");
                sb.Append(".footer { text-align: center; font-size: 8pt; }\r\n");
                sb.Append("</style>\r\n</head>\r\n<body>\r\n");
                sb.Append(mBody);
                sb.Append("</body>\r\n</html>\r\n");
                return sb.ToString();
            }
        }

        public void SetTableBorder(int Border) { mBorder = Border; }

        public void SetTablePercentWidth(int Percent) { mWidth = Percent + "%"; }

        public void SetTableWidth(int Width) { mWidth = Width.ToString(); }

        /// <summary>The width in pixels the next table takes (the ReportWidth setting until set; a percentage width counts as 800).</summary>
        public int TableWidth
        {
            get
            {
                int w;
                return int.TryParse(mWidth, out w) ? w : 800;
            }
        }

        private static string Attr(string Attributes)
        {
            return string.IsNullOrEmpty(Attributes) || Attributes.Trim().Length == 0 ? "" : " " + Attributes.Trim();
        }
    }
}
