Imports System.IO
Imports System.IO.Compression
Imports System.Xml
Imports LibLorbeto
Imports LibLorbeto.DocX
Imports LibLorbeto.Epub
Imports LibLorbeto.SJZip
Imports Xunit

''' <summary>
''' xUnit builds a new instance for each test and disposes it afterwards. Each test therefore gets
''' its own empty folder, which is deleted together with everything written into it.
''' </summary>
Public Class TextFilesTests
    Implements IDisposable

    ''' <summary>
    ''' A GUID in "N" format (32 hex digits, no hyphens) keeps folders apart when tests run in
    ''' parallel.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "lltext_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete also removes the unpacked "out" folder and the built book.
        Directory.Delete(Folder, True)
    End Sub

    ' Autosave zips each scene backup; the backup viewer lists and reads them back.
    <Fact>
    Public Sub Zip_RoundTrip()
        Dim ZipName As String = Path.Combine(Folder, "SequentialSceneBackups.zip")
        Dim Scene As String = Path.Combine(Folder, "Scene 1.rtf")
        File.WriteAllText(Scene, "first")
        ' The third argument is the base folder. The entries are later listed as bare file names.
        Assert.True(New SJZip.clsZipFile().Zip(ZipName, Scene, Folder))
        File.WriteAllText(Path.Combine(Folder, "Scene 2.rtf"), "second")
        Assert.True(New SJZip.clsZipFile().Zip(ZipName, Path.Combine(Folder, "Scene 2.rtf"), Folder))
        File.WriteAllText(Scene, "first again")
        ' Zipping Scene 1 again into the same archive leaves two entries. The listing puts Scene 1
        ' after Scene 2, and the read gives the new text, so the re-added entry replaces the old
        ' one at the end.
        Assert.True(New SJZip.clsZipFile().Zip(ZipName, Scene, Folder))

        Assert.Equal(New String() {"Scene 2.rtf", "Scene 1.rtf"}, New clsList().ListFilesInZip(ZipName).ToArray())
        ' The lower-case name still finds "Scene 1.rtf", so the entry lookup ignores case.
        Assert.Equal("first again", New clsUnzipToString().UnzipToString(ZipName, "scene 1.rtf"))

        Dim Out As String = Path.Combine(Folder, "out")
        ' "out" is not created beforehand, yet unpacking must succeed.
        Assert.True(New SJZip.clsUnZip(ZipName).UnPackAll(Out))
        Assert.Equal("second", File.ReadAllText(Path.Combine(Out, "Scene 2.rtf")))
    End Sub

    ' The DocX export writes markup and the work-in-progress import reads it back.
    <Fact>
    Public Sub DocX_WrittenAndReadBack()
        ' The sample covers centring, bold, italic, underline, a page break, an ampersand that
        ' needs XML escaping, and a tab. Exact equality on the read-back means every one of them,
        ' and each CRLF, survives.
        Dim Markup As String = "[c][b]Chapter 1[/b][/c]" & vbCrLf & "She [i]ran[/i] & [u]hid[/u]." & vbCrLf & "[pb]" & vbCrLf & "Tab" & vbTab & "end"
        Dim Name As String = Path.Combine(Folder, "book.docx")
        Assert.True(New clsWriteDocX().WriteMarkup(Markup, Name, "Arial", 11))
        Assert.Equal(Markup, New clsReadDocX().ReadFileToMarkup(Name))
    End Sub

    ' The e-book export adds one part per chapter and builds the book.
    <Fact>
    Public Sub Epub_ContainerOpfAndChaptersAreWellFormed()
        Dim Html As String = New clsMarkupToHTML().MarkupToHTMLExport("[i]Once[/i] upon a time" & vbCrLf & vbCrLf & "Tom & Jerry", True)
        Dim E As New clsCreateEpub
        ' Both parts begin with the @ChapterContentTitle@ placeholder. The body checks below
        ' expect an h1 holding the title only in the second part, whose flags differ from this
        ' one's.
        Dim Part1 As clsEpubChapter = E.AddPart("ID1", "", "Front", "@ChapterContentTitle@" & vbCrLf & "<p>Dedication<br></p>", True, "BK", True)
        Part1.NarrativeContent = False
        E.AddPart("ID2", "", "Chapter 1", "@ChapterContentTitle@" & vbCrLf & Html, False, "BK", True)
        Assert.True(E.Create(Folder, "book.epub", "p { margin: 0; }", "My Book", "en", "", "Doe, Jane", "Jane Doe", "", "A blurb", "Me", "2024-01-01", "one; two"))

        Using Zip As ZipArchive = ZipFile.OpenRead(Path.Combine(Folder, "book.epub"))
            ' The EPUB container format requires the mimetype entry to come first, holding exactly
            ' "application/epub+zip" with no trailing newline.
            Assert.Equal("mimetype", Zip.Entries(0).FullName)
            Using R As New StreamReader(Zip.Entries(0).Open())
                Assert.Equal("application/epub+zip", R.ReadToEnd())
            End Using

            Dim Container As XmlDocument = Load(Zip, "META-INF/container.xml")
            ' The package file's path is read from container.xml rather than assumed, so a
            ' different layout would still be followed.
            Dim OpfPath As String = Container.GetElementsByTagName("rootfile")(0).Attributes("full-path").Value
            Dim Opf As XmlDocument = Load(Zip, OpfPath)
            Dim Ns As New XmlNamespaceManager(Opf.NameTable)
            ' OPF and Dublin Core elements live in namespaces. Without these prefixes the XPath
            ' queries would match nothing.
            Ns.AddNamespace("o", "http://www.idpf.org/2007/opf")
            Ns.AddNamespace("dc", "http://purl.org/dc/elements/1.1/")
            Assert.Equal("My Book", Opf.SelectSingleNode("//dc:title", Ns).InnerText)

            ' Every spine item is in the manifest, in the book and parses as XHTML.
            Dim Chapters As New List(Of String)
            For Each Ref As XmlNode In Opf.SelectNodes("//o:spine/o:itemref", Ns)
                ' Each spine idref is looked up in the manifest. A missing item makes Item
                ' Nothing, and the next line then fails.
                Dim Item As XmlNode = Opf.SelectSingleNode("//o:manifest/o:item[@id='" & Ref.Attributes("idref").Value & "']", Ns)
                Dim Page As XmlDocument = Load(Zip, "OEBPS/" & Item.Attributes("href").Value)
                Chapters.Add(Page.DocumentElement("body").InnerXml)
            Next
            Assert.Equal(2, Chapters.Count)
            Assert.DoesNotContain("<h1", Chapters(0))
            Assert.Contains(">Chapter 1</h1>", Chapters(1))
            Assert.Contains("<i>Once</i>", Chapters(1))
            Assert.Contains("Tom &amp; Jerry", Chapters(1))
            ' These two are only loaded. Load fails if the entry is missing or is not well-formed
            ' XML.
            Load(Zip, "OEBPS/nav.xhtml")
            Load(Zip, "OEBPS/toc.ncx")
        End Using
    End Sub

    Private Function Load(Zip As ZipArchive, Name As String) As XmlDocument
        ' Book pages may carry a DOCTYPE. Ignoring DTDs and using no resolver lets them parse
        ' without fetching anything; under the default settings a DOCTYPE would throw.
        Dim Doc As New XmlDocument With {.XmlResolver = Nothing}
        Dim Entry As ZipArchiveEntry = Zip.GetEntry(Name)
        Assert.NotNull(Entry)
        Using S As Stream = Entry.Open()
            Doc.Load(XmlReader.Create(S, New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Ignore}))
        End Using
        Return Doc
    End Function
End Class
