/*
 * Keeps an ordered list of parts that AddPart fills and Clear empties; CreateHTML and Create both
 * read it in insertion order. Create first writes by hand a zip holding only the stored mimetype
 * entry, then reopens it in update mode and adds the container, stylesheet, optional cover, one
 * XHTML page per part, the navigation document and toc.ncx. Along the way it builds the manifest
 * and spine text, which is why content.opf is written last. Each part passes through PartBody,
 * ToXhtml and CopyImages in that order, and an image dictionary shared by all parts copies each
 * picture once.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Net;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Security;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml;

namespace LibLorbeto.Epub
{
    /// <summary>
    /// Collects HTML parts and writes them as one HTML document or as an EPUB 3 book (with an
    /// EPUB 2 toc.ncx as well). In each part "@ChapterContentTitle@" becomes the part's heading,
    /// &lt;h1 id="ID"&gt;Title&lt;/h1&gt;, or nothing for an unsectioned part.
    /// </summary>
    public class clsCreateEpub
    {
        private const string TitleMarker = "@ChapterContentTitle@";
        private readonly List<clsEpubChapter> mParts = new List<clsEpubChapter>();

        public void Clear()
        {
            mParts.Clear();
        }

        /// <summary>
        /// Null strings become empty so later Length checks need no null tests.
        /// </summary>
        public clsEpubChapter AddPart(string ID, string Filename, string Title, string Content, bool IsUnsectioned, string BookShortCode, bool Option)
        {
            var part = new clsEpubChapter
            {
                ID = ID ?? "",
                Filename = Filename ?? "",
                Title = Title ?? "",
                Content = Content ?? "",
                Unsectioned = IsUnsectioned,
                BookShortCode = BookShortCode ?? ""
            };
            mParts.Add(part);
            return part;
        }

        /// <summary>
        /// SuppressChapterTitle is stored as Unsectioned, which gives the part no heading and no
        /// table-of-contents entry.
        /// </summary>
        public clsEpubChapter AddPart(string ID, string Title, string Content, bool SuppressChapterTitle)
        {
            return AddPart(ID, "", Title, Content, SuppressChapterTitle, "", false);
        }

        private static string PartBody(clsEpubChapter Part)
        {
            // ID and Title are escaped for XML; a part with no title gets no heading even when it
            // is sectioned.
            string heading = Part.Unsectioned || Part.Title.Length == 0 ? "" :
                "<h1 id=\"" + SecurityElement.Escape(Part.ID) + "\">" + SecurityElement.Escape(Part.Title) + "</h1>";
            string body = Part.Content;
            // Every occurrence of the marker is replaced; without one, the heading is put in front
            // followed by CRLF, which still happens when the heading is empty.
            if (body.Contains(TitleMarker)) body = body.Replace(TitleMarker, heading);
            else body = heading + "\r\n" + body;
            return body;
        }

        /// <summary>All parts as one HTML document. HtmlHead opens the document up to its head; its "utf-8" takes Encoding.</summary>
        public string CreateHTML(string Encoding, string CSS, string HtmlHead, string Title, string Author)
        {
            string head = string.IsNullOrEmpty(HtmlHead) ? "<!DOCTYPE html>\r\n<html>\r\n<head>\r\n<meta charset=\"utf-8\">" : HtmlHead;
            // This is a plain case-sensitive replace, so every "utf-8" in the head takes the new
            // name, not just the charset.
            if (!string.IsNullOrEmpty(Encoding)) head = head.Replace("utf-8", Encoding);
            var sb = new StringBuilder(head).Append("\r\n");
            var html = new clsHTML();
            sb.Append("<title>").Append(html.TextToHtmlConst(Title)).Append(" by ").Append(html.TextToHtmlConst(Author)).Append("</title>\r\n");
            if (!string.IsNullOrEmpty(CSS)) sb.Append("<style type=\"text/css\">\r\n").Append(CSS).Append("\r\n</style>\r\n");
            sb.Append("</head>\r\n<body>\r\n");
            foreach (var part in mParts) sb.Append(PartBody(part)).Append("\r\n");
            sb.Append("</body>\r\n</html>\r\n");
            return sb.ToString();
        }

        /// <summary>
        /// Writes the EPUB. Filename may be relative to ExportFolder, as may the cover and the
        /// images the parts show. Extra1 to Extra4 are the description, publisher, date and
        /// subjects (separated by ";" or ","). Returns False when writing fails.
        /// </summary>
        public bool Create(string ExportFolder, string Filename, string CSS, string Title, string Language, string ISBN, string AuthorSort, string Author, string CoverFile, string Extra1 = "", string Extra2 = "", string Extra3 = "", string Extra4 = "")
        {
            try
            {
                // A rooted Filename is used as it is; a relative one is joined to ExportFolder
                // when that is given.
                string target = Path.IsPathRooted(Filename) || string.IsNullOrEmpty(ExportFolder) ? Filename : Path.Combine(ExportFolder, Filename);
                // "book" becomes "book.epub"; "Book.EPUB" is left alone.
                if (!target.EndsWith(".epub", StringComparison.OrdinalIgnoreCase)) target += ".epub";
                if (File.Exists(target)) File.Delete(target);
                if (string.IsNullOrEmpty(Language)) Language = "en";
                // Without an ISBN, or with "randomID", a fresh urn:uuid is made, so each run gets
                // a different identifier.
                string id = string.IsNullOrEmpty(ISBN) || ISBN == "randomID" ? "urn:uuid:" + Guid.NewGuid() : ISBN;

                var manifest = new StringBuilder();
                var spine = new StringBuilder();
                // Keyed by resolved path, ignoring case, so a picture used by several parts is
                // stored once.
                var images = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

                // "mimetype" must come first and stored. ZipArchive deflates every entry it makes but
                // keeps an entry it read as it was, so the book starts as a zip of that one entry: its
                // local header, its central record and the end record (1 entry, 54 bytes at 58). The
                // headers share head: version 1.0, stored, 1980-01-01, the text's CRC and size, name length.
                string head = "\u000a\0\0\0\0\0\0\0\u0021\0\u006f\u0061\u00ab\u002c\u0014\0\0\0\u0014\0\0\0\u0008\0\0\0";
                // Code page 28591 turns each character up to U+00FF into one byte of the same
                // value, so the string becomes exactly those bytes.
                File.WriteAllBytes(target, Encoding.GetEncoding(28591).GetBytes("PK\u0003\u0004" + head + "mimetypeapplication/epub+zip" +
                    "PK\u0001\u0002\u0014\0" + head + new string('\0', 14) + "mimetype" + "PK\u0005\u0006\0\0\0\0\u0001\0\u0001\0\u0036\0\0\0\u003a\0\0\0\0\0"));
                using (var zip = ZipFile.Open(target, ZipArchiveMode.Update))
                {
                    Add(zip, "META-INF/container.xml",
                        "<?xml version=\"1.0\" encoding=\"UTF-8\"?>\n<container version=\"1.0\" xmlns=\"urn:oasis:names:tc:opendocument:xmlns:container\">\n" +
                        "<rootfiles><rootfile full-path=\"OEBPS/content.opf\" media-type=\"application/oebps-package+xml\"/></rootfiles>\n</container>\n");
                    // The stylesheet is always added, even when empty, because every page links to
                    // it.
                    Add(zip, "OEBPS/Styles/style.css", CSS ?? "");
                    manifest.Append("<item id=\"css\" href=\"Styles/style.css\" media-type=\"text/css\"/>\n");

                    // A cover that cannot be found is skipped without error, leaving no cover page
                    // or cover metadata.
                    string coverPath = Resolve(ExportFolder, CoverFile);
                    if (coverPath != null)
                    {
                        string ext = Path.GetExtension(coverPath).ToLowerInvariant();
                        // The stored name keeps only the extension; MediaType gives image/png for
                        // any extension it does not know.
                        zip.CreateEntryFromFile(coverPath, "OEBPS/Images/cover" + ext);
                        manifest.Append("<item id=\"cover-image\" href=\"Images/cover").Append(ext).Append("\" media-type=\"").Append(MediaType(ext)).Append("\" properties=\"cover-image\"/>\n");
                        Add(zip, "OEBPS/Text/cover.xhtml", Page("Cover", "<div style=\"text-align: center;\"><img src=\"../Images/cover" + ext + "\" alt=\"Cover\" style=\"max-width: 100%;\" /></div>"));
                        manifest.Append("<item id=\"cover\" href=\"Text/cover.xhtml\" media-type=\"application/xhtml+xml\"/>\n");
                        spine.Append("<itemref idref=\"cover\"/>\n");
                    }

                    var toc = new List<KeyValuePair<string, string>>();
                    string bodyStart = null;
                    int n = 0;
                    foreach (var part in mParts)
                    {
                        n++;
                        string itemId = "part" + n;
                        // The short code and ID are reduced to letters, digits, _ and -, and the
                        // running number keeps names unique: short code "G.E", ID "ch 1", n 3
                        // gives Text/GE_ch1_3.xhtml.
                        string file = "Text/" + (part.BookShortCode.Length > 0 ? Regex.Replace(part.BookShortCode, @"[^A-Za-z0-9_-]", "") + "_" : "") + (Regex.Replace(part.ID, @"[^A-Za-z0-9_-]", "") + "_" + n) + ".xhtml";
                        // Images are rewritten after the XHTML step so the src values matched are
                        // those of the final markup.
                        string body = CopyImages(zip, ToXhtml(PartBody(part)), ExportFolder, images, manifest);
                        // A part without a title uses the book title as its page title.
                        Add(zip, "OEBPS/" + file, Page(part.Title.Length > 0 ? part.Title : Title, body));
                        manifest.Append("<item id=\"").Append(itemId).Append("\" href=\"").Append(file).Append("\" media-type=\"application/xhtml+xml\"/>\n");
                        spine.Append("<itemref idref=\"").Append(itemId).Append("\"/>\n");
                        // Only sectioned, titled parts are listed in the table of contents.
                        if (!part.Unsectioned && part.Title.Length > 0) toc.Add(new KeyValuePair<string, string>(file, part.Title));
                        // The landmarks entry points at the first part whose NarrativeContent is
                        // set.
                        if (bodyStart == null && part.NarrativeContent) bodyStart = file;
                    }
                    // With no listed part, one entry for the book title points to the first Text/
                    // file in the manifest, which is the cover page when one was added.
                    if (toc.Count == 0 && mParts.Count > 0) toc.Add(new KeyValuePair<string, string>(FirstPartFile(manifest), Title));

                    Add(zip, "OEBPS/nav.xhtml", Nav(Title, toc, bodyStart));
                    manifest.Append("<item id=\"nav\" href=\"nav.xhtml\" media-type=\"application/xhtml+xml\" properties=\"nav\"/>\n");
                    Add(zip, "OEBPS/toc.ncx", Ncx(id, Title, toc));
                    manifest.Append("<item id=\"ncx\" href=\"toc.ncx\" media-type=\"application/x-dtbncx+xml\"/>\n");

                    // Written last, once the manifest and spine hold every item.
                    Add(zip, "OEBPS/content.opf", Opf(id, Title, Language, AuthorSort, Author, Extra1, Extra2, Extra3, Extra4, manifest.ToString(), spine.ToString()));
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
        /// Returns the first href under Text/ in the manifest text, or an empty string when there
        /// is none.
        /// </summary>
        private static string FirstPartFile(StringBuilder Manifest)
        {
            var m = Regex.Match(Manifest.ToString(), "href=\"(Text/[^\"]+)\"");
            return m.Success ? m.Groups[1].Value : "";
        }

        private static void Add(ZipArchive zip, string Name, string Content)
        {
            using (var w = new StreamWriter(zip.CreateEntry(Name).Open(), new UTF8Encoding(false)))
                w.Write(Content);
        }

        /// <summary>
        /// The name is tried as given (absolute or relative to the working directory) before being
        /// joined to Folder; an empty name means not found, and so does an ArgumentException from
        /// an unusable path.
        /// </summary>
        private static string Resolve(string Folder, string File)
        {
            if (string.IsNullOrEmpty(File)) return null;
            try
            {
                if (System.IO.File.Exists(File)) return File;
                if (!string.IsNullOrEmpty(Folder) && System.IO.File.Exists(Path.Combine(Folder, File))) return Path.Combine(Folder, File);
            }
            catch (ArgumentException) { }
            return null;
        }

        private static string MediaType(string Ext)
        {
            // Expects a lowercased extension, as both callers pass.
            switch (Ext)
            {
                case ".jpg": case ".jpeg": return "image/jpeg";
                case ".gif": return "image/gif";
                case ".svg": return "image/svg+xml";
                default: return "image/png";
            }
        }

        private static string XmlEscape(string Text) { return SecurityElement.Escape(Text ?? ""); }

        private static string Page(string Title, string Body)
        {
            // Pages live in Text/, so the stylesheet link climbs one folder; Nav adjusts it for
            // its own location.
            return "<?xml version=\"1.0\" encoding=\"UTF-8\"?>\n<!DOCTYPE html>\n" +
                "<html xmlns=\"http://www.w3.org/1999/xhtml\" xmlns:epub=\"http://www.idpf.org/2007/ops\">\n<head>\n<title>" + XmlEscape(Title) + "</title>\n" +
                "<link rel=\"stylesheet\" type=\"text/css\" href=\"../Styles/style.css\" />\n</head>\n<body>\n" + Body + "\n</body>\n</html>\n";
        }

        /// <summary>
        /// Makes the HTML a part holds fit XHTML: empty elements closed, named entities written as
        /// numbers and stray ampersands escaped. What still is not well-formed goes in as plain text.
        /// </summary>
        private static string ToXhtml(string Html)
        {
            // Void elements are closed XHTML-style: "<br>" becomes "<br />" and "<img src="a"/>"
            // becomes "<img src="a" />".
            string r = Regex.Replace(Html, @"<(br|hr|img|meta|link|input|col|area|base|wbr)\b([^>]*?)\s*/?>", "<$1$2 />", RegexOptions.IgnoreCase);
            // An ampersand that does not start an entity is escaped: "A & B" becomes "A &amp; B".
            r = Regex.Replace(r, @"&(?!#\d+;|#x[0-9a-fA-F]+;|[A-Za-z][A-Za-z0-9]*;)", "&amp;");
            // The five XML entities stay; any other named entity that HtmlDecode knows becomes
            // numeric references, so "&nbsp;" gives "&#160;", and an unknown one is escaped so it
            // shows literally.
            r = Regex.Replace(r, @"&([A-Za-z][A-Za-z0-9]*);", m =>
            {
                string name = m.Groups[1].Value;
                if (name == "amp" || name == "lt" || name == "gt" || name == "quot" || name == "apos") return m.Value;
                string d = WebUtility.HtmlDecode(m.Value);
                return d == m.Value ? "&amp;" + name + ";" : string.Concat(d.Select(c => "&#" + (int)c + ";"));
            });
            try
            {
                // Wrapping the fragment in a div gives it one root, so the parse checks the
                // well-formedness of the whole part.
                new XmlDocument().LoadXml("<div>" + r + "</div>");
                return r;
            }
            catch (XmlException)
            {
                // The fallback strips every tag from the original HTML, pictures included, decodes
                // entities, and puts each nonempty trimmed line in its own escaped paragraph.
                string text = WebUtility.HtmlDecode(Regex.Replace(Html, "<[^>]*>", ""));
                return string.Concat(text.Split('\n').Select(l => l.Trim()).Where(l => l.Length > 0).Select(l => "<p>" + XmlEscape(l) + "</p>\n"));
            }
        }

        /// <summary>Puts the pictures the part shows into the book and points their src there.</summary>
        private static string CopyImages(ZipArchive zip, string Body, string Folder, Dictionary<string, string> Images, StringBuilder Manifest)
        {
            // The groups are the text up to the opening quote, the address and the closing quote,
            // so only quoted src values are matched.
            return Regex.Replace(Body, "(<img\\b[^>]*?\\bsrc\\s*=\\s*[\"'])([^\"']+)([\"'])", m =>
            {
                // The address is decoded because the XHTML step may have escaped it, such as an
                // &amp; in a file name.
                string src = WebUtility.HtmlDecode(m.Groups[2].Value);
                if (src.StartsWith("file:///")) src = new Uri(src).LocalPath;
                string path = Resolve(Folder, src);
                // Anything that does not resolve to an existing file, such as a web address, is
                // left as it was.
                if (path == null) return m.Value;
                string href;
                if (!Images.TryGetValue(path, out href))
                {
                    string ext = Path.GetExtension(path).ToLowerInvariant();
                    // The number comes from the count before this image is added, so href and
                    // manifest id match: the first new picture is Images/img1 with id img1.
                    href = "Images/img" + (Images.Count + 1) + ext;
                    zip.CreateEntryFromFile(path, "OEBPS/" + href);
                    Manifest.Append("<item id=\"img").Append(Images.Count + 1).Append("\" href=\"").Append(href).Append("\" media-type=\"").Append(MediaType(ext)).Append("\"/>\n");
                    Images[path] = href;
                }
                // Pages sit in Text/, so the new src climbs one folder to reach Images/.
                return m.Groups[1].Value + "../" + href + m.Groups[3].Value;
            }, RegexOptions.IgnoreCase);
        }

        private static string Nav(string Title, List<KeyValuePair<string, string>> Toc, string BodyStart)
        {
            var sb = new StringBuilder("<nav epub:type=\"toc\" id=\"toc\">\n<h1>" + XmlEscape(Title) + "</h1>\n<ol>\n");
            foreach (var t in Toc) sb.Append("<li><a href=\"").Append(XmlEscape(t.Key)).Append("\">").Append(XmlEscape(t.Value)).Append("</a></li>\n");
            sb.Append("</ol>\n</nav>\n");
            // The hidden landmarks list is only written when some part is marked as narrative
            // content.
            if (BodyStart != null)
                sb.Append("<nav epub:type=\"landmarks\" hidden=\"hidden\">\n<ol>\n<li><a epub:type=\"bodymatter\" href=\"").Append(XmlEscape(BodyStart)).Append("\">Start</a></li>\n</ol>\n</nav>\n");
            // nav.xhtml sits beside Styles/ rather than in Text/, so its stylesheet link drops the
            // ../; its Text/ hrefs are already relative to that spot.
            return Page(Title, sb.ToString()).Replace("../Styles/", "Styles/");
        }

        private static string Ncx(string Id, string Title, List<KeyValuePair<string, string>> Toc)
        {
            var sb = new StringBuilder("<?xml version=\"1.0\" encoding=\"UTF-8\"?>\n<ncx xmlns=\"http://www.daisy.org/z3986/2005/ncx/\" version=\"2005-1\">\n<head>\n");
            // dtb:uid repeats the package identifier, and depth 1 matches the flat list.
            sb.Append("<meta name=\"dtb:uid\" content=\"").Append(XmlEscape(Id)).Append("\"/>\n<meta name=\"dtb:depth\" content=\"1\"/>\n");
            sb.Append("<meta name=\"dtb:totalPageCount\" content=\"0\"/>\n<meta name=\"dtb:maxPageNumber\" content=\"0\"/>\n</head>\n");
            sb.Append("<docTitle><text>").Append(XmlEscape(Title)).Append("</text></docTitle>\n<navMap>\n");
            int n = 0;
            foreach (var t in Toc)
            {
                n++;
                // playOrder runs 1, 2, 3 in list order, matching the nav list.
                sb.Append("<navPoint id=\"np").Append(n).Append("\" playOrder=\"").Append(n).Append("\"><navLabel><text>").Append(XmlEscape(t.Value))
                  .Append("</text></navLabel><content src=\"").Append(XmlEscape(t.Key)).Append("\"/></navPoint>\n");
            }
            return sb.Append("</navMap>\n</ncx>\n").ToString();
        }

        private static string Opf(string Id, string Title, string Language, string AuthorSort, string Author, string Description, string Publisher, string Date, string Subjects, string Manifest, string Spine)
        {
            var sb = new StringBuilder("<?xml version=\"1.0\" encoding=\"UTF-8\"?>\n<package xmlns=\"http://www.idpf.org/2007/opf\" version=\"3.0\" unique-identifier=\"bookid\">\n");
            sb.Append("<metadata xmlns:dc=\"http://purl.org/dc/elements/1.1/\">\n");
            sb.Append("<dc:identifier id=\"bookid\">").Append(XmlEscape(Id)).Append("</dc:identifier>\n");
            sb.Append("<dc:title>").Append(XmlEscape(Title)).Append("</dc:title>\n");
            sb.Append("<dc:language>").Append(XmlEscape(Language)).Append("</dc:language>\n");
            if (!string.IsNullOrEmpty(Author))
            {
                sb.Append("<dc:creator id=\"creator\">").Append(XmlEscape(Author)).Append("</dc:creator>\n");
                // The MARC relator code aut marks the creator as author; file-as gives the sort
                // form.
                sb.Append("<meta refines=\"#creator\" property=\"role\" scheme=\"marc:relators\">aut</meta>\n");
                if (!string.IsNullOrEmpty(AuthorSort)) sb.Append("<meta refines=\"#creator\" property=\"file-as\">").Append(XmlEscape(AuthorSort)).Append("</meta>\n");
            }
            if (!string.IsNullOrEmpty(Description)) sb.Append("<dc:description>").Append(XmlEscape(Description)).Append("</dc:description>\n");
            if (!string.IsNullOrEmpty(Publisher)) sb.Append("<dc:publisher>").Append(XmlEscape(Publisher)).Append("</dc:publisher>\n");
            if (!string.IsNullOrEmpty(Date)) sb.Append("<dc:date>").Append(XmlEscape(Date)).Append("</dc:date>\n");
            // "history; war,, " gives two subjects, history and war; empty pieces are dropped.
            foreach (string s in (Subjects ?? "").Split(';', ',').Select(x => x.Trim()).Where(x => x.Length > 0))
                sb.Append("<dc:subject>").Append(XmlEscape(s)).Append("</dc:subject>\n");
            // dcterms:modified is the current UTC time in a culture-independent format.
            sb.Append("<meta property=\"dcterms:modified\">").Append(DateTime.UtcNow.ToString("yyyy-MM-dd'T'HH:mm:ss'Z'", System.Globalization.CultureInfo.InvariantCulture)).Append("</meta>\n");
            // Also marks the cover in the EPUB 2 way, alongside the cover-image property in the
            // manifest.
            if (Manifest.Contains("id=\"cover-image\"")) sb.Append("<meta name=\"cover\" content=\"cover-image\"/>\n");
            // toc="ncx" points the spine at the toc.ncx manifest item.
            sb.Append("</metadata>\n<manifest>\n").Append(Manifest).Append("</manifest>\n<spine toc=\"ncx\">\n").Append(Spine).Append("</spine>\n</package>\n");
            return sb.ToString();
        }
    }
}
