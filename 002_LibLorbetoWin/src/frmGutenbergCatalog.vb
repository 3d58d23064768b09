Imports System.Reflection
Imports System.IO
Imports LibLorbeto
Imports LibLorbetoControls
Imports LibLorbetoWin.Globals.modGlobals

''' <summary>
''' Catalogue form. It builds GutIndex2.txt from the downloaded index files and shows it in a
''' virtual ListView. It downloads the picked book and, when the user asked to read it, sets
''' FileToRead and returns DialogResult OK.
''' </summary>
Public Class frmGutenbergCatalog

    'On 5 February 2016, the 'LS-lR' file was slightly larger than Gutindex.all (as it ought to be) but this changed with the next edition.
    'Therefore LSLR is _expected_ to be smaller, as a direct listing than the recursive listing
    'Also LSLR may be zero bytes long when freshly downloaded

    Const LSFile As String = "ls-R"
    ''' <summary>
    ''' Default catalogue URL. cmdWebLSR and cmdWEBGutIndex append the file name directly, so this
    ''' value and the user's edit of it must end in "/".
    ''' </summary>
    Const BooksHtml As String = "http://www.gutenberg.org/dirs/"
    ''' <summary>
    ''' Default download source. UpdateCurrent appends a path whose leading "/" has been dropped, so
    ''' this base must end in "/".
    ''' </summary>
    Const BookRoot As String = "http://www.gutenberg.org/dirs/"

    Const USCatalogFile As String = "GUTINDEX.ALL"

    Const AusCatalogFile As String = "catalogue.txt"

    Const AusCatalogURL As String = "http://gutenberg.net.au/catalogue.txt"

    Const AusURL As String = "http://gutenberg.net.au/"

    ''' <summary>
    ''' Appended to every title taken from the Australian catalogue. UpdateCurrent looks for it to
    ''' pick AusURL as the base. cmdAmazon strips it before searching.
    ''' </summary>
    Const PGOZTAG As String = "*PG-OZ*"

    ''' <summary>
    ''' The built catalogue. Each line is &lt;path&gt;,&lt;&gt;,&lt;&gt;,&lt;title&gt;, sorted by
    ''' title.
    ''' </summary>
    Const yBook2CatalogueFile As String = "GutIndex2.txt"

    Dim UnzipOK As Boolean
    Dim InAustralia As Boolean

    Dim ShortFilename As String
    Dim LongFilename As String

    'Variables for download used
    Dim DL_URL As String = ""
    ''' <summary>
    ''' The DL_ fields carry one download from its start to sInet_Progress. A second download would
    ''' overwrite them, which is why DownloadAndUnpack refuses to start while the downloader is
    ''' busy.
    ''' </summary>
    Dim DL_LocalFile As String = ""
    Dim DL_DownloadPath As String = ""
    Dim DL_ReadAfter As Boolean = False
    ''' <summary>
    ''' Routes a finished download to ExtractCatalog instead of unpacking or reading a book.
    ''' </summary>
    Dim DL_CatalogFile As Boolean = False

    Dim Initialising As Boolean
    Dim sDataPath As String

    Dim mvarFileToRead As String

    ''' <summary>
    ''' Reset on every keystroke and counted up by the filter timer. The filter runs once it reaches
    ''' 3.
    ''' </summary>
    Dim CountSinceKeypress As Integer = 0

    ''' <summary>
    ''' Chooses which collection RetrieveVirtualItem reads from.
    ''' </summary>
    Dim ListIsFiltered As Boolean
    Dim strFilter As String
    Dim AssociatesID As String = "YOUR_ASSOCIATE_TAG"

    ''' <summary>
    ''' Keyed by the 1-based position as a string. RetrieveVirtualItem looks up ItemIndex + 1.
    ''' </summary>
    Dim colItems As Collection = New Collection
    Dim colDisplayItems As Collection = New Collection

    Private cArray As clsArray = New clsArray
    Private WithEvents sInet As clsInternet = New clsInternet

    ''' <summary>
    ''' Empty until a book has been downloaded and read, and again after ResetPick.
    ''' </summary>
    Public ReadOnly Property FileToRead As String
        Get
            FileToRead = mvarFileToRead
        End Get
    End Property

    ''' <summary>
    ''' DataPath gets a trailing slash because several places join sDataPath to a file name with
    ''' "&amp;" instead of Path.Combine.
    ''' </summary>
    Public Sub New(DataPath As String, AssocID As String)

        MyBase.New()

        'Call Initialize at startup to prevent lagging later if we are downloading
        InitializeComponent()
        cLang.TranslateForm(Me)

        sDataPath = cFile.AddSlashIfMissing(DataPath)
        AssociatesID = AssocID

        ' sDataPath must already be set: ReadSettings falls back to it and ScanSourceFiles looks
        ' for files under it.
        Call ReadSettings()
        Call ScanSourceFiles()

        Call cSubs.NormalMouse()

    End Sub

    Private Sub cmdAmazon_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdAmazon.Click

        Dim cAmazon As clsAmazon = New clsAmazon
        Dim Checkmate As String = lblTitle.Text

        ' The tag is not part of the real title, so it is removed before the retailer search.
        Checkmate = Replace(Checkmate, PGOZTAG, "")

        cAmazon.SeekOnAmazon(Checkmate, True, AssociatesID)

    End Sub

    Private Sub cmdDefaults_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdDefaults.Click

        Me.txtCatalogURL.Text = BookRoot
        Me.txtDLSource.Text = BookRoot
        Me.txtDownloadPath.Text = Me.sDataPath

    End Sub

    Private Sub cmdDownload_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdDownload.Click

        ' Refresh the labels from the focused row before DownloadAndUnpack reads txtUrl and
        ' lblFilename.
        Call UpdateCurrent()

        DL_ReadAfter = False
        Call DownloadAndUnpack()

        tssStatus2.Text = "Your book(s) have been saved to " & txtDownloadPath.Text

        ' Opens the download folder in the shell. Any failure is ignored.
        Try
            Call cFile.RunFile(txtDownloadPath.Text)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub DownloadAndUnpack()

        Dim LocalFile As String
        Dim FileContents As String = ""

        ' Only one download at a time, because the DL_ fields are shared.
        If cInternet.Busy Then
            MsgBox("Downloader busy")
            Exit Sub
        End If

        ' "-" is what UpdateCurrent writes when no row is focused.
        If Me.txtUrl.Text = "-" Then
            MsgBox(cLang.GetTranslation("Please select a book from the list first"))
            Exit Sub
        End If

        If cFile.FolderExists(txtDownloadPath.Text) = False Then
            MsgBox(cLang.GetTranslation("Invalid output folder. Please fix it."))
            Exit Sub
        End If

        ShortFilename = lblFilename.Text

        DL_URL = txtUrl.Text

        'Fix for filenames with question marks at start (to avoid corrupt zips)
        If InStr(lblFilename.Text, "?") > 0 Then

            ' GutFiles.txt is the file list written by ParseLSLR.
            cFile.LoadTextFile(IO.Path.Combine(sDataPath, "GutFiles.txt"), FileContents, False)
            ' Search for the file name without its leading "?". The character just before the last
            ' match is taken as the missing first character. E.g. "?0101.txt" found inside
            ' "20101.txt" gives Letter "2" and ShortFilename "20101.txt".
            Dim myPos As Integer = InStrRev(FileContents, Mid(lblFilename.Text, 2))
            If myPos > 0 Then
                Dim Letter As String = Mid(FileContents, myPos - 1, 1)
                ShortFilename = Replace(lblFilename.Text, "?", Letter)
                ' The URL holds the same name, so it is fixed the same way.
                DL_URL = Replace(DL_URL, lblFilename.Text, ShortFilename)
            End If

        End If

        Try

            DL_DownloadPath = Me.txtDownloadPath.Text

            'Fix for preposterously long titles
            LocalFile = lblTitle.Text
            ' The title becomes the local file name, so it is cleaned first.
            cFile.CleanString(LocalFile)

            Dim ByText As String = ""

            ' Move the author in front. E.g. "Walden by Henry David Thoreau" gives ByText "Henry
            ' David Thoreau - " and LocalFile "Walden". Both tests ignore case.
            If LocalFile.ToLower.Contains(" by ") Then

                ByText = Mid(LocalFile, InStrRev(LocalFile, " by ", , CompareMethod.Text) + 4) & " - "

                LocalFile = Strings.Left(LocalFile, InStrRev(LocalFile, " by ", , CompareMethod.Text))
                If LocalFile.EndsWith(",") Then
                    LocalFile = LocalFile.Substring(0, LocalFile.Length - 1)
                End If
                LocalFile = LocalFile.Trim
                LocalFile = cText.RemoveDblSpaces(LocalFile)
            End If

            ' The result has the form "<author> - <title> (GUT <root of ShortFilename>).txt".
            ' ReadDownloadedFile later renames the short file to this name.
            LongFilename = ByText & LocalFile & " (GUT " & cFile.Fileroot(ShortFilename) & ").txt"

            ' An empty folder box falls back to the data folder, and the box is updated to show
            ' it.
            If DL_DownloadPath = "" Then DL_DownloadPath = Me.sDataPath

            Me.txtDownloadPath.Text = DL_DownloadPath

            DL_LocalFile = IO.Path.Combine(DL_DownloadPath, LongFilename)

            ' Completion is handled in sInet_Progress, which reads the DL_ fields set above.
            sInet.DownloadFileAsync(DL_URL, DL_LocalFile)

        Catch ex As Exception
            tssStatus.Text = ex.Message
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub cmdDownloadAndRead_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdDownloadAndRead.Click
        Call DownloadAndRead()
    End Sub

    Private Sub DownloadAndRead()
        ' Must be set before the download starts so the Finished handler opens the book.
        DL_ReadAfter = True
        Call DownloadAndUnpack()
    End Sub

    Private Sub cmdFind_Click(eventSender As System.Object, eventArgs As System.EventArgs)
        Call FindFirst()
    End Sub

    Private Sub cmdFindNext_Click(eventSender As System.Object, eventArgs As System.EventArgs)
        Call FindNext()
    End Sub

    ''' <summary>
    ''' In virtual mode FindItemWithText raises SearchForVirtualItem, which does the matching.
    ''' </summary>
    Private Sub FindFirst()
        'Purpose : Find First item that matches the search string in the selected column
        '              Leaves currently selected item current and unhighlights it
        '          Currently assume list is in order - should use a parameter TO
        '          indicate whether the list needs to be scanned
        Dim strFind As String
        Dim lstItem As ListViewItem
        strFind = Me.txtSearch.Text
        If strFind = "" Then
            MsgBox(cLang.GetTranslation("Please enter one or more words to search for"))
            Exit Sub
        End If

        ' False means sub-items are not searched; only the displayed title is matched, starting
        ' from the first row.
        lstItem = ListView1.FindItemWithText(strFind, False, 0)
        If Not (lstItem Is Nothing) Then
            ListView1.FocusedItem = lstItem
            lstItem.Selected = True
            lstItem.EnsureVisible()
            UpdateCurrent()
        Else
            MsgBox(cLang.GetTranslation("No matches"))
        End If
    End Sub

    Private Sub FindNext()
        'Purpose : To find next item (following the current selected one)    that
        '          matches the search string in the selected column
        '           Leaves currently selected item current and unhighlights it
        Dim strFind As String
        Dim lstItem As ListViewItem
        Dim lngItemPos As Integer
        If Me.ListView1.Items.Count = 0 Then Exit Sub
        strFind = LCase(Me.txtSearch.Text)
        If strFind = "" Then
            MsgBox(cLang.GetTranslation("Please enter one or more words to search for"))
            Exit Sub
        End If
        'Assume list is normally in order
        If ListView1.FocusedItem Is Nothing Then
            ListView1.FocusedItem = ListView1.Items.Item(0)
        End If
        ' SubItems(1).Tag holds the 1-based position from LoadVer2Catalogue. SearchForVirtualItem
        ' compares StartIndex with that same 1-based value, so Tag + 1 starts just after the
        ' focused row.
        lngItemPos = CInt(ListView1.FocusedItem.SubItems(1).Tag) + 1
        lstItem = ListView1.FindItemWithText(strFind, False, lngItemPos)
        If Not (lstItem Is Nothing) Then
            ListView1.FocusedItem.Selected = False
            ListView1.FocusedItem = lstItem
            lstItem.Selected = True
            lstItem.EnsureVisible()
            UpdateCurrent()
        Else
            FindFirst()
        End If
    End Sub

    Private Sub FindPrev()
        'Purpose : To find previous item (preceding the current selected one)    that
        '          matches the search string in the selected column
        '           Leaves currently selected item current and unhighlights it
        Dim strFind As String
        Dim lstItem As ListViewItem
        Dim lngItemPos As Integer
        If Me.ListView1.Items.Count = 0 Then Exit Sub
        strFind = LCase(Me.txtSearch.Text)
        If strFind = "" Then
            MsgBox(cLang.GetTranslation("Please enter one or more words to search for"))
            Exit Sub
        End If
        'Assume list is normally in order
        If ListView1.FocusedItem Is Nothing Then
            ' With nothing focused, the backward search starts from the last row.
            ListView1.FocusedItem = ListView1.Items.Item(ListView1.Items.Count - 1)
        End If

        ' The Tag is 1-based, so Tag - 2 is the 0-based index of the row before the focused one.
        ' E.g. Tag 10 (index 9) starts the loop at 8.
        For lngItemPos = CInt(ListView1.FocusedItem.SubItems(1).Tag) - 2 To 0 Step -1
            lstItem = ListView1.Items.Item(lngItemPos)
            ' Case-insensitive substring match on the title.
            If InStr(lstItem.Text, strFind, CompareMethod.Text) Then
                ListView1.FocusedItem.Selected = False
                ListView1.FocusedItem = lstItem
                lstItem.Selected = True
                lstItem.EnsureVisible()
                UpdateCurrent()
                Exit Sub
            End If
        Next lngItemPos

        'Failed - search again from the start
        FindFirst()

    End Sub

    Private Sub cmdProxy_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdProxy.Click

        Dim ofrmProxy As frmProxy
        ofrmProxy = New frmProxy
        ofrmProxy.ShowDialog()

    End Sub

    'ADMIN TAB
    Private Sub cmdRegenCatalogue_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdRegenCatalogue.Click

        If RegenVer2Catalogue() Then LoadVer2Catalogue()

    End Sub

    ''' <summary>
    ''' The order matters. ParseLSLR writes GutFiles.txt, which ParseVer2GutindexAll reads.
    ''' Australian entries are appended before the sort so that both sets come out in one title
    ''' order. Returns True only if both US parses succeeded.
    ''' </summary>
    Private Function RegenVer2Catalogue() As Boolean

        Dim ReturnVal As Boolean = False

        ' The parsers call DoEvents, which would let filter ticks rebuild the list part-way
        ' through, so the timer is stopped until the end.
        TimerFilter.Stop()

        If ParseLSLR() Then
            If ParseVer2GutindexAll() Then
                ReturnVal = True
                Dim CatalogFile As String = IO.Path.Combine(sDataPath, AusCatalogFile)
                If cFile.FileExists(CatalogFile) Then ParseAusCatalogue()
                SortVer2Catalogue()
            End If
        End If

        ScanSourceFiles()
        LoadVer2Catalogue()
        TimerFilter.Start()

        Return ReturnVal

    End Function

    ''' <summary>
    ''' Sorts GutIndex2.txt by title. Each line is split at its first comma and the halves swapped
    ''' around "#@#" for the sort, then swapped back. E.g.
    ''' "&lt;/a/b.txt&gt;,&lt;&gt;,&lt;&gt;,&lt;Title&gt;" sorts as
    ''' "&lt;&gt;,&lt;&gt;,&lt;Title&gt;#@#&lt;/a/b.txt&gt;" and is written back unchanged in form.
    ''' The constant "&lt;&gt;,&lt;&gt;," prefix means the title decides the order.
    ''' </summary>
    Private Sub SortVer2Catalogue()

        Dim CatalogFile As String = IO.Path.Combine(sDataPath, yBook2CatalogueFile)
        Dim MyArray As clsArray = New clsArray
        Dim MySep As String = "#@#"
        Dim strArray() As String
        Dim lngCount As Integer
        Dim strArr2() As String
        Dim strTempline As String

        Call cSubs.BusyMouse()

        tssStatus2.Text = "Sorting catalogue"
        Application.DoEvents()

        strArray = cFile.ReadUnicodeFileIntoArray(CatalogFile)
        ' Files with fewer than three lines are left untouched.
        If UBound(strArray) > 1 Then

            For lngCount = 0 To strArray.Length - 1
                strArr2 = Split(strArray(lngCount), ",", 2)
                If UBound(strArr2) = 1 Then
                    strTempline = strArr2(1) & MySep & strArr2(0)
                    ' Double quotes are removed from every line that had a comma, and they are not
                    ' restored.
                    strTempline = Replace(strTempline, ascii_DblQuote, "")
                    strArray(lngCount) = strTempline
                End If
            Next lngCount

            Call cArray.SortStrings(strArray)

            For lngCount = 0 To strArray.Length - 1
                strArr2 = Split(strArray(lngCount), MySep, 2)
                If UBound(strArr2) = 1 Then
                    strTempline = strArr2(1) & "," & strArr2(0)
                    strArray(lngCount) = strTempline
                End If
            Next lngCount

            tssStatus2.Text = "Writing sorted catalogue"
            Application.DoEvents()
            Call cFile.WriteUnicodeForced(CatalogFile, Join(strArray, vbNewLine))

            tssStatus2.Text = "Catalogue ready"
            Application.DoEvents()

        End If

        Call cSubs.NormalMouse()

    End Sub

    Private Sub cmdExit_Click(eventSender As System.Object, eventArgs As System.EventArgs)
        Call ExitForm()
    End Sub

    Private Sub cmdWebCat_Click(eventSender As System.Object, eventArgs As System.EventArgs)

        MsgBox("Your web browser will now open with the Gutenberg index displayed." & vbCrLf & "Download the files 'LS-R' (NOT LS-lR!) and 'GUTINDEX.ALL' and save them to " & sDataPath & vbCrLf & "Afterwards, click Regen Catalogue to create a catalogue from the data.")

        Dim Ocls As clsWww = New clsWww()

        Call Ocls.WebSiteVisit("http://www.gutenberg.net/dirs/")

        'When the user clicks back in the messagebox, automatically load the catalogue
        Dim FileRes As MsgBoxResult = MsgBox("Click OK once you've downloaded 'LS-R' and 'Gutindex.all'", MsgBoxStyle.OkCancel)

        If FileRes = MsgBoxResult.Ok Then
            ScanSourceFiles()
        End If

    End Sub

    Public Sub LoadCat()
        Call LoadVer2Catalogue()
    End Sub

    ''' <summary>
    ''' Rebuilds colItems from GutIndex2.txt. Any exception is swallowed, which leaves the list as
    ''' far as it got.
    ''' </summary>
    Private Sub LoadVer2Catalogue()

        Try

            Dim ListItemX As ListViewItem
            Dim strArray() As String
            Dim strAllLines() As String
            Dim CountItems As Integer = 0

            TimerFilter.Stop()
            ' Virtual mode is switched off while colItems is cleared and refilled, so the list
            ' does not request rows that are not there.
            ListView1.VirtualMode = False

            colItems.Clear()

            Dim CatalogFile As String = IO.Path.Combine(sDataPath, yBook2CatalogueFile)

            If Not (cFile.FileExists(CatalogFile)) Then
                tssStatus.Text = "No catalogue file. See the SETUP tab to create one."
                Me.Text = "Project Gutenberg: Create a catalogue to begin."
                Exit Sub
            End If

            Call cSubs.BusyMouse()

            Application.DoEvents()

            'Load data into the collection
            Dim strCatalog As String = ""

            ' If the read fails, colItems stays empty and the title shows 0 titles.
            If cFile.ReadUnicodeForced(CatalogFile, strCatalog) Then

                strAllLines = Strings.Split(strCatalog, vbNewLine)

                For Each sLine As String In strAllLines
                    If sLine.Trim.Length > 0 Then
                        ' Splitting "</p>,<>,<>,<Title>" on ">,<" gives four parts, and the
                        ' leftover "<" and ">" are stripped below. Lines with any other count,
                        ' such as a title containing ">,<", are skipped.
                        strArray = Split(sLine, ">,<")
                        If strArray.Length = 4 Then
                            CountItems = CountItems + 1

                            'Item is a book ready to add to the collection
                            For intCount As Integer = 0 To strArray.Length - 1
                                strArray(intCount) = Replace(strArray(intCount), "<", "")
                                strArray(intCount) = Replace(strArray(intCount), ">", "")
                            Next intCount

                            ' Columns are title, two blanks, file name and a blank. Author, Title
                            ' and ID are left empty.
                            ListItemX = New ListViewItem(Trim(strArray(3)))
                            ListItemX.SubItems.Add("")
                            ListItemX.SubItems.Add("")
                            ListItemX.SubItems.Add(cFile.FileOnly(strArray(0)))
                            ListItemX.SubItems.Add("")
                            'Store the original order in the subitem tag (just in case we want to go back to it later)
                            ListItemX.SubItems(1).Tag = CountItems
                            ' The path still begins with "/". UpdateCurrent drops that character
                            ' when it builds the URL.
                            ListItemX.Tag = strArray(0)
                            ' The key is the same 1-based number as SubItems(1).Tag.
                            colItems.Add(ListItemX, CStr(CountItems))
                        End If
                    End If
                Next sLine

            End If

            Call cSubs.NormalMouse()

            Call DisplayFullList()

            TimerFilter.Start()

        Catch ex As Exception

        End Try

    End Sub

    'Populate the listview with the full list of files
    Private Sub DisplayFullList()

        ' Virtual mode is switched on only when there are items. VirtualListSize is set first so
        ' the list never sizes itself from an old count.
        If colItems.Count > 0 Then
            ListView1.VirtualListSize = colItems.Count
            ListView1.VirtualMode = True
        End If

        'Change the heading
        Me.Text = "Project Gutenberg: " & colItems.Count & " titles."

    End Sub

    ''' <summary>
    ''' Returns True for files that are not zip without touching them. For zip files it returns True
    ''' only if every entry unpacked. Error 75 is logged and skipped; any other error ends the
    ''' function with False.
    ''' </summary>
    Private Function Unzip(Zipfile As String, OutputFolder As String) As Boolean
        '
        'Purpose : Unzip files and use temp file to rename some

        On Error GoTo ErrHandler

        Dim ReturnVal As Boolean = False

        ' The output folder is created if missing before unpacking into it.
        Call cFile.MkMissingDir(OutputFolder)

        If LCase(cFile.ExtOnly(Zipfile)) = "zip" Then

            Dim ocls As clsUnZip = New clsUnZip(Zipfile)
            Dim ReturnValue As Boolean = ocls.UnPackAll(OutputFolder)

            If (ReturnValue) Then
                tssStatus2.Text = "Unpacked " & Zipfile & " to " & OutputFolder
                ReturnVal = True
            Else
                MsgBox("Error unpacking zip file")
            End If

        Else
            ReturnVal = True
        End If

        Unzip = ReturnVal
        Exit Function

ErrHandler:

        If Err.Number <> 75 Then
            tssStatus2.Text = "Unzip: " & Err.Description
        Else
            cLog.AddAction(Err.Description, MethodBase.GetCurrentMethod)
            Resume Next
        End If

    End Function

    ''' <summary>
    ''' The form is hidden, not closed, so the caller can still read FileToRead and DialogResult.
    ''' </summary>
    Private Sub ExitForm()
        Call StoreSettings()
        Me.Hide()
        Application.DoEvents()
    End Sub

    Private Sub StoreSettings()

        cSettings.sSet("BookPath", txtDownloadPath.Text)
        cSettings.sSet("GutenCatalogURL", txtCatalogURL.Text)
        cSettings.sSet("GutenDownloadPath", txtDLSource.Text)
        cSettingsW.StoreWindowSettings("Gutenberg", Me)
        cSettingsW.StoreColumnSettings("Gutenberg", ListView1)

    End Sub

    ''' <summary>
    ''' Call this before showing the form again so a previous pick is not read twice.
    ''' </summary>
    Public Sub ResetPick()
        mvarFileToRead = ""
    End Sub

    Private Sub ReadSettings()

        Try

            txtDownloadPath.Text = cSettings.sGet("BookPath", sDataPath)

            ' A saved folder that no longer exists falls back to the data folder.
            If cFile.FolderExists(txtDownloadPath.Text) = False Then txtDownloadPath.Text = sDataPath

            txtCatalogURL.Text = cSettings.sGet("GutenCatalogURL", BooksHtml)
            txtDLSource.Text = cSettings.sGet("GutenDownloadPath", BookRoot)

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Turns LS-R into GutFiles.txt, one "/dir/file" line per htm, html, txt or zip file. A block
    ''' starts at a line beginning with "." and ending with ":" and ends at a blank line. E.g.
    ''' header "./1/0/1016:" then "1016.txt" gives "/1/0/1016/1016.txt". Returns True only if at
    ''' least one line was written.
    ''' </summary>
    Private Function ParseLSLR() As Boolean
        'Purpose : Create a file GutFiles.txt with a list of all the book filenames and dirs
        Dim ReturnVal As Boolean = False

        If cFile.FileExists(IO.Path.Combine(sDataPath, LSFile)) Then

            Try
                'Read file LS-R and write out another containing a list of all the downloadable books
                Dim sbWriteFile As System.Text.StringBuilder
                Dim sRecord As String
                sbWriteFile = New System.Text.StringBuilder
                Dim strDir As String = ""
                Dim IsReadingFiles As Boolean = False
                Dim intPosDot As Integer
                Dim intPosColon As Integer
                Dim strExtension As String
                Dim intSpacePos As Integer
                Dim strRecord As String
                Dim IsDirectory As Boolean = False

                'Sample file
                '--GUTINDEX.ALL has been trimmed--
                '<html>	03-Oct-98 12:40  	    313756 gutindex.all
                '<html>	26-Sep-98 22:42  	      9404 LICENSE
                '<dir>	09-Sep-98 15:10  	         *** 1 Files and 0 SubDirs under A\
                '<dir>	03-Oct-98 12:10  	         *** 1 Files and 0 SubDirs under A\adme\
                '<txt>	03-Oct-98 22:54  	       66235 adme12.txt
                '<dir>	03-Oct-98 12:10  	         *** 1 Files and 0 SubDirs under A\elinks\
                '<txt>	03-Oct-98 12:12  	         *** 32 Files and 0 SubDirs under A\esop\ ***
                '<txt>	01-Oct-98 23:48  	      4077 esop01.txt
                '<txt>	01-Oct-98 23:48  	      4287 esop02.txt

                For Each sRecord In cFile.ReadUnicodeFileIntoArray(IO.Path.Combine(sDataPath, LSFile))

                    If Not (IsReadingFiles) Then
                        'Do nothing until we find a dir with just a dot in it, then the next dir is the first
                        'directory we will scan - and take the first word that's not ***
                        intPosDot = InStr(sRecord, ".")
                        intPosColon = InStr(sRecord, ":")
                        ' InStr returns 0 when a character is absent. The colon must come at least
                        ' two characters after the dot, so a directory name lies between them.
                        If intPosDot > 0 And intPosColon > (intPosDot + 1) Then

                            If intPosDot = 1 And intPosColon = Len(sRecord) Then
                                IsReadingFiles = True
                                ' Drop the leading "." and the trailing ":", so "./1/0:" becomes
                                ' "/1/0".
                                strDir = Mid$(sRecord, 2, Len(sRecord) - 2)
                            End If
                        End If
                    Else
                        If Trim(sRecord) = "" Then
                            'Stop scouring the file - end when we find an empty line followed by "."
                            IsReadingFiles = False
                        Else
                            'Look for htm, html or txt -  then get the filename (82202007.HTM)
                            strExtension = cFile.ExtOnly(sRecord).ToLower
                            If strExtension = "" Then GoTo SkipRec
                            ' The extension is checked against one joined string of the allowed
                            ' extensions.
                            If "htmltxtzip".Contains(strExtension) = False Then GoTo SkipRec
                            'Found one!
                            If IsDirectory Then
                                'if dir
                                intSpacePos = InStrRev(sRecord, " ")
                                strRecord = strDir & "/" & Trim(Mid$(sRecord, intSpacePos))
                            Else
                                'Else just write it out
                                strRecord = strDir & "/" & sRecord
                            End If

                            sbWriteFile.AppendLine(strRecord)
                            ReturnVal = True

                        End If
                    End If

SkipRec:

                Next sRecord

                ' Written even when empty, which replaces any older list.
                cFile.WriteAsciiForced(IO.Path.Combine(sDataPath, "GutFiles.txt"), sbWriteFile.ToString)

            Catch ex As Exception
                cLog.AddAction(Err.Description, MethodBase.GetCurrentMethod)
            End Try

        End If

        Return ReturnVal

    End Function

    'Parser functions for different releases

    'GUTINDEX.ALL May 2012 - GUTINDEX-2012.ZIP

    'region file listing
    'dir <HTML></H2><PRE>
    'file 03-Oct-98 12:40 313756 gutindex.all
    'file 26-Sep-98 22:42 9404 LICENSE
    'region listings
    '<==LISTINGS==>
    'title and etext number, align titles
    '1322 A Modest Proposal 1322-8.txt

    Private Function ParseVer2GutindexAll() As Boolean
        '
        Dim ReturnVal As Boolean = False

        Dim sbWriteFile As System.Text.StringBuilder
        Dim strFN As String
        Dim strSearchString As String = ""
        Dim strBookBit As String = ""
        Dim IsReadingListings As Boolean
        Dim lngPos As Integer
        Dim strTitle As String
        Dim intPos As Integer
        Dim intMarker As Integer
        Dim intStart As Integer
        Dim intEnd As Integer
        Dim FilenameFound As Boolean

        If cFile.FileExists(IO.Path.Combine(sDataPath, USCatalogFile)) Then

            Try
                'Open files GutFiles.txt CATALOGUE 1.TXT, CATALOUE 2.TXT, CATALOGUE 3.TXT
                sbWriteFile = New System.Text.StringBuilder
                strFN = ""
                strTitle = ""

                'Work out the edition number
                Dim strEdition As String = "93"

                tssStatus2.Text = "Reading GutFiles.txt"
                Application.DoEvents()
                ' FindRec bisects this array, so it must stay sorted.
                Dim strArr3() As String = cFile.ReadUnicodeFileIntoArray(IO.Path.Combine(sDataPath, "GutFiles.txt"))
                tssStatus2.Text = "Sorting data"
                Application.DoEvents()
                Dim intHiBound As Integer = strArr3.Length - 1
                'We'll use a MySearch text function now we've replaced VB routines in there
                'that were slow with long lists of files.
                Call cArray.SortStrings(strArr3)

                ' Joined with "&", which relies on sDataPath ending in a slash.
                Dim strArr As String() = cFile.ReadUnicodeFileIntoArray(sDataPath & USCatalogFile)

                tssStatus2.Text = "Writing data"
                Application.DoEvents()

                Dim BookCount As Integer
                Dim intLoop As Integer
                Dim intCount As Integer

                'Loop for each book
                BookCount = strArr.Length

                'Note that this file appears not to sort on the path
                For intLoop = 0 To BookCount - 1

                    intCount = intCount + 1

                    FilenameFound = False

                    strBookBit = strArr(intLoop)
                    strBookBit = strBookBit.Trim

                    If strBookBit.Length > 0 Then

                        ' Nothing before the LISTINGS marker is used; every later line is parsed.
                        If strBookBit.IndexOf("<==LISTINGS==>") >= 0 Then
                            IsReadingListings = True
                        End If

                        ' Update the status and pump messages every 250 lines so the window keeps
                        ' painting during a long parse.
                        If intCount >= 250 Then
                            tssStatus2.Text = "Line " & intLoop + 1 & " of " & BookCount
                            Application.DoEvents()
                            intCount = 0
                        End If

                        If IsReadingListings Then

                            'Book filename is on the right, title is on left and is padded left
                            ' <==LISTINGS==>
                            ' 36225 A Spanish Grammar for English Speakers	36225-8.txt
                            ' Ali Baba and the Forty Thieves	2240.htm
                            'Now in a new format (so we know when to stop reading)

                            If strBookBit.StartsWith("GUTINDEX.") Then

                                'Don't change the edition number until we get in the text
                                strEdition = Strings.Right(strBookBit, 2)

                            ElseIf strBookBit.StartsWith("GUTINDEX-") Then
                                ' The last two characters become the folder suffix in "/etext" &
                                ' strEdition for lines found by name pattern.
                                strEdition = Strings.Right(strBookBit, 2)
                            End If

                            ' The last space-separated word is taken as the book number, e.g. "A
                            ' Modest Proposal 1322" gives "1322".
                            lngPos = InStrRev(strBookBit, " ")
                            If lngPos > 0 Then

                                'Book number
                                strSearchString = Trim(Mid$(strBookBit, lngPos))

                                'Changes made 10 July 2017 to Gutindex.txt with the addition of titles for subfiles
                                strTitle = strSearchString

                                ' Lookups run in this order until one hits: full digit path, then
                                ' -0, then -8; short path, then -0, then -8; tiny path, then -8,
                                ' then -0; last the bare number. For "1016" the three paths are
                                ' "/1/0/1/6/1016/1016.txt", "/1/0/1/1016/1016.txt" and
                                ' "/1/1016/1016.txt".
                                If IsNumeric(strSearchString) Then

                                    'First, we'll try to find the file. If there are two titles (titles ending -0 and -8)
                                    'we'll pic tthe larger file

                                    'Now let's look for the file in various possible foldernames
                                    Dim strSoughtLongFilename As String = BuildPathPlusFile(strSearchString)
                                    intPos = FindRec(strArr3, intHiBound, strSoughtLongFilename)

                                    If intPos = -1 Then
                                        'Try adding -0 before the file extension
                                        intPos = FindRec(strArr3, intHiBound, Replace(strSoughtLongFilename, ".txt", "-0.txt"))
                                        If intPos > 0 Then
                                            strTitle = strSearchString
                                            strSearchString = strSearchString & "-0"
                                        End If
                                    End If

                                    If intPos = -1 Then
                                        'Try adding -8 before the file extension
                                        intPos = FindRec(strArr3, intHiBound, Replace(strSoughtLongFilename, ".txt", "-8.txt"))
                                        If intPos > 0 Then
                                            strTitle = strSearchString
                                            strSearchString = strSearchString & "-8"
                                        End If
                                    End If

                                    If intPos = -1 Then
                                        'shortfilename
                                        strSoughtLongFilename = BuildShortPathPlusFile(strSearchString)
                                        'Find name
                                        intPos = FindRec(strArr3, intHiBound, strSoughtLongFilename)
                                    End If

                                    If intPos = -1 Then
                                        'Try adding -0 before the file extension
                                        intPos = FindRec(strArr3, intHiBound, Replace(strSoughtLongFilename, ".txt", "-0.txt"))
                                        If intPos > 0 Then
                                            strTitle = strSearchString
                                            strSearchString = strSearchString & "-0"
                                        End If
                                    End If

                                    If intPos = -1 Then
                                        'Try adding -8 before the file extension
                                        intPos = FindRec(strArr3, intHiBound, Replace(strSoughtLongFilename, ".txt", "-8.txt"))
                                        If intPos > 0 Then
                                            strTitle = strSearchString
                                            strSearchString = strSearchString & "-8"
                                        End If
                                    End If

                                    If intPos = -1 Then
                                        'TinyFilename
                                        strSoughtLongFilename = BuildTinyPathPlusFile(strSearchString)
                                        'Find name
                                        intPos = FindRec(strArr3, intHiBound, strSoughtLongFilename)
                                    End If

                                    If intPos = -1 Then
                                        'Try adding -8 before the file extension
                                        intPos = FindRec(strArr3, intHiBound, Replace(strSoughtLongFilename, ".txt", "-8.txt"))
                                        If intPos > 0 Then
                                            strTitle = strSearchString
                                            strSearchString = strSearchString & "-8"
                                        End If
                                    End If

                                    If intPos = -1 Then
                                        'Try adding -0 before the file extension
                                        intPos = FindRec(strArr3, intHiBound, Replace(strSoughtLongFilename, ".txt", "-0.txt"))
                                        If intPos > 0 Then
                                            strTitle = strSearchString
                                            strSearchString = strSearchString & "-0"
                                        End If
                                    End If

                                    'Last possible mutation
                                    If intPos = -1 Then
                                        ' The bare book number, in case the list holds it on its
                                        ' own.
                                        intPos = FindRec(strArr3, intHiBound, strSearchString)
                                    End If

                                Else
                                    intPos = -1
                                End If

                                ' The title is the line cut before any "[" with the book number
                                ' removed. E.g. "A Modest Proposal 1322" gives "A Modest
                                ' Proposal". An empty result is not written.
                                If intPos <> -1 Then
                                    'The book was found - let's read it into the catalogue
                                    'The found entry is the actual path of the file, ready to read it from
                                    lngPos = InStr(strBookBit, "[")
                                    If lngPos > 0 Then
                                        'Rip out everything from the bracket onwards
                                        strBookBit = Trim(Strings.Left(strBookBit, lngPos - 1))
                                    End If
                                    strFN = strArr3(intPos)
                                    strBookBit = Trim(Replace(strBookBit, strTitle, ""))

                                    If Trim(strBookBit) <> "" Then FilenameFound = True

                                Else

                                    'OK - now if no filename found - these will be titles with numbers in them
                                    'So we need to look between the "[" and "]" around the "xx.x" in the strBookBit
                                    intMarker = InStr(strBookBit, "xx.x")

                                    ' The file name sits in brackets with x as filler. The x's are
                                    ' dropped and the dot becomes "10.txt", so "[grimm1xx.xxx]"
                                    ' gives "grimm110.txt".
                                    If intMarker > 0 Then

                                        'Get main digits
                                        intStart = InStrRev(strBookBit, "[", intMarker) + 1
                                        intEnd = InStr(intMarker, strBookBit, "]")

                                        If intStart > 0 And intEnd > 0 Then
                                            'Read to the close
                                            strTitle = strSearchString
                                            strSearchString = Mid(strBookBit, intStart, intEnd - intStart)
                                            'Convert numbers and letters to 0 and 10
                                            strSearchString = Replace(strSearchString, "x", "")
                                            strSearchString = Replace(strSearchString, ".", "10.txt")
                                        End If

                                    Else
                                        ' Without a bracketed name, the file is the number plus
                                        ' ".txt".
                                        strSearchString = strSearchString & ".txt"
                                    End If

                                    '----------------------------------------------------
                                    'Note - during the year 2015, project gutenberg went
                                    'quite a few years with nonstandard titles including
                                    'quite a few audio titles which we will NOT be including
                                    '----------------------------------------------------

                                    If Not cText.StringContains(strBookBit, "Audio:") Then

                                        'Remove four digit serials at the start
                                        If IsNumeric(Mid(strBookBit, 5, 4)) Then

                                            ' When characters 5 to 8 are digits, the first eight
                                            ' characters are dropped, so "Jan 2001 Some Title"
                                            ' gives "Some Title".
                                            strBookBit = strBookBit.Substring(8).Trim

                                        End If

                                        ' E.g. edition "93" and "grimm110.txt" give
                                        ' "/etext93/grimm110.txt".
                                        strFN = Trim("/etext" & strEdition) & "/" & strSearchString
                                        'This is a gutindex all line
                                        If strSearchString.StartsWith("?") Then
                                            'Fix for filenames with question marks at start (to avoid corrupt zips)
                                            For q As Integer = 9 To 0 Step -1
                                                'Try each question mark
                                                intPos = FindRec(strArr3, intHiBound, Replace(strFN, "?", CStr(q)))
                                                ' Digits are tried from 9 down to 0, and the first
                                                ' one found in GutFiles wins.
                                                If intPos <> -1 Then
                                                    'we have a win
                                                    strFN = Replace(strFN, "?", CStr(q))
                                                    strSearchString = Replace(strSearchString, "?", CStr(q))
                                                    Exit For
                                                End If
                                            Next q
                                        End If

                                        lngPos = InStr(strBookBit, "[")

                                        If lngPos > 0 Then
                                            strBookBit = Trim(Strings.Left(strBookBit, lngPos - 1))
                                        End If

                                        'Now make sure that the book exists before adding it
                                        strBookBit = strBookBit.Trim

                                        ' The entry is written only if the title is not empty and
                                        ' the built path is in GutFiles.
                                        If strBookBit.Length > 0 Then
                                            intPos = FindRec(strArr3, intHiBound, strFN)
                                            If intPos <> -1 Then FilenameFound = True
                                        End If

                                    End If

                                End If

                                If FilenameFound Then
                                    ' Writes one line of the form <path>,<>,<>,<title>, the shape
                                    ' LoadVer2Catalogue splits on ">,<".
                                    sbWriteFile.Append(cXML.Enclose(strFN, "<", ">,"))
                                    'Add comma separators for columns not in use - previously a file ID number, not needed
                                    'now we have other information stored in the space
                                    sbWriteFile.Append("<>,")
                                    sbWriteFile.Append("<>,")
                                    sbWriteFile.AppendLine(cXML.Enclose(strBookBit, "<", ">"))
                                End If

                            End If 'Valid record code

                        End If 'Listings
                    End If

                Next intLoop

                cFile.WriteAsciiForced(IO.Path.Combine(sDataPath, yBook2CatalogueFile), sbWriteFile.ToString)

                tssStatus2.Text = "Catalogue file saved"
                Application.DoEvents()

                ' True whenever GUTINDEX.ALL has any lines, even if no book was matched.
                If BookCount > 0 Then ReturnVal = True

            Catch ex As Exception
                tssStatus.Text = ex.Message
                cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            End Try

        End If

        Return ReturnVal

    End Function

    Private Sub ParseAusCatalogue()
        '
        Dim WriteBuffer As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim sBookno As String = ""
        Dim sVer As String = ""
        Dim sTitle As String = ""
        ' Joined with "&", which relies on sDataPath ending in a slash.
        Dim CatalogueTxt As String = sDataPath & AusCatalogFile

        If Not (cFile.FileExists(CatalogueTxt)) Then
            MsgBox("PG Australia file 'catalogue.txt' not found. Please download again, and make sure you save the file in " & sDataPath)
            Exit Sub
        End If
        tssStatus2.Text = "Adding PG-OZ files"
        Application.DoEvents()

        Dim strCatFile() As String = cFile.ReadUnicodeFileIntoArray(IO.Path.Combine(sDataPath, AusCatalogFile))

        For Ctr As Integer = 0 To strCatFile.Length - 1

            ' Split into at most four fields so commas inside the title stay in it. The fields are
            ' book number, version, extension and title.
            Dim strTempLine() As String = Split(strCatFile(Ctr), ",", 4)

            If strTempLine.Length = 4 Then

                sBookno = strTempLine(0)
                sVer = strTempLine(1)
                Dim sExt As String = strTempLine(2)
                sTitle = Trim(strTempLine(3))

                ' For html the version gets a trailing "h" if it lacks one. E.g.
                ' "12,ch3,html,Title" gives "</12/ch3h.html>,<>,<>,<Title *PG-OZ*>".
                If LCase(sExt) = "html" Then

                    'Looking for file name ch1.html 
                    'Versions will go from ch1.html, ch1h.html, ch1.html to ch6hr.html
                    If Strings.Right(sVer, 1) <> "h" Then sVer = sVer & "h"
                    WriteBuffer.Append("</" & sBookno & "/" & sVer & ".html>,")

                Else
                    'Text versions all called file name ch1.txt
                    'Versions will go from ch1.txt to ch6.txt
                    WriteBuffer.Append("</" & sBookno & "/" & sVer & ".txt>,")
                End If

                'Add comma separators for columns not in use - previously a file ID number, not needed
                'now we have other information stored in the space
                WriteBuffer.Append("<>,")
                WriteBuffer.Append("<>,")
                WriteBuffer.AppendLine("<" & sTitle & " " & PGOZTAG & ">")

            End If

        Next

        ' Appended after the US entries. SortVer2Catalogue runs afterwards, so the final file is
        ' in one order.
        cFile.AppendToUnicodeFile(IO.Path.Combine(sDataPath, yBook2CatalogueFile), WriteBuffer.ToString)
        tssStatus2.Text = "Catalogue generated"
        Application.DoEvents()

    End Sub

    Private Sub UpdateCurrent()

        Dim strFileName As String
        Dim strUrl As String

        ' With no focused row, every field shows "-". DownloadAndUnpack treats that as nothing
        ' selected.
        If ListView1.FocusedItem Is Nothing = True Then
            'Don't access
            lblFilename.Text = "-"
            txtUrl.Text = "-"
            lblTitle.Text = "-"
        Else
            'Updates list below current item
            strFileName = ListView1.FocusedItem.Text
            Me.lblTitle.Text = strFileName

            ' The Tag path starts with "/", which Mid(..., 2) drops, so the base URL must end in
            ' "/".
            If cText.StringContains(ListView1.FocusedItem.Text, PGOZTAG) Then
                'Path plus filename needs to be constructed from fields
                strUrl = AusURL & Mid(CStr(ListView1.FocusedItem.Tag), 2)
            Else
                'Path plus filename needs to be constructed from fields
                strUrl = Me.txtDLSource.Text & Mid(CStr(ListView1.FocusedItem.Tag), 2)
            End If

            Me.lblFilename.Text = cFile.FileOnly(strUrl)
            txtUrl.Text = strUrl

        End If

    End Sub

    ''' <summary>
    ''' Bisection over an ascending array. Both ends are checked on every pass. Returns -1 when not
    ''' found and also for RecCount 0.
    ''' </summary>
    Private Function FindRec(ByRef sArray() As String, ByVal RecCount As Integer, ByVal RecToFind As String) As Integer
        '
        'Purpose :  Find a record in an
        '           array - quickly
        'Inputs  :  sArray - array to search within
        '           RecCount - Number of records  (UBound(array)-1)
        '           RecToFind - re record to find
        'Returns :  Position of record if found, else -1 if not

        On Error GoTo ErrHandler
        '
        Dim COUNTLo As Integer 'Lo and high bounds of array
        Dim CountHi As Integer
        Dim CountMi As Integer 'Mid point of array
        Dim IsFound As Boolean

        COUNTLo = 0
        CountHi = RecCount - 1

        If RecCount = 0 Then
            FindRec = -1
            Exit Function
        End If

        ' The ends are tested before the loop, so a match at either one returns without bisecting.
        If sArray(COUNTLo) = RecToFind Then
            CountMi = 0
            IsFound = True
        ElseIf sArray(CountHi) = RecToFind Then
            CountMi = CountHi
            IsFound = True
        End If

        While COUNTLo <= CountHi And Not (IsFound)

            'Bisect pseudo array SArray
            CountMi = (COUNTLo + CountHi) \ 2

            If sArray(COUNTLo) = RecToFind Then
                CountMi = COUNTLo
                IsFound = True
            ElseIf sArray(CountHi) = RecToFind Then
                CountMi = CountHi
                IsFound = True
            ElseIf sArray(CountMi) = RecToFind Then
                'We've found it
                IsFound = True
            ElseIf sArray(CountMi) > RecToFind Then
                'Search the lower half
                CountHi = CountMi - 1
            ElseIf sArray(CountMi) < RecToFind Then
                'Search the upper half
                COUNTLo = CountMi + 1
            End If

        End While

        If IsFound Then
            FindRec = CountMi 'The record was found
        Else
            FindRec = -1
        End If

        Exit Function

ErrHandler:

        cLog.AddAction(Err.Description, MethodBase.GetCurrentMethod)
        Resume Next

    End Function

    Public Function BuildTinyPathPlusFile(BookID As String) As String

        'Previous Gutenberg releases
        '/etext06/9910100.txt
        'Newer Gutenberg releases
        '/1/0/16/1016/
        'Tiny
        '/0/16/1000/1016.txt

        'First version of Gutenberg catalog
        '/1/1/0013-.txt
        '/0/16/1000/1016.txt
        '/1/0/1000/1016.txt (?? This may really be the file

        'Even earlier Gutenberg releases
        '/0/1013.txt

        'Amazing - "tiny" files have a special folder scheme
        'The folders are by digit so that reading from the top we have 1000-1999, then 2000-2999 etc

        Dim ReturnVal As String = ""

        Try
            ' E.g. "1016" gives "/1/1016/1016.txt". An empty BookID throws inside the Try, and the
            ' result is "".
            ReturnVal = "/" & BookID.Substring(0, 1) & "/" & BookID & "/" & BookID & ".txt"
        Catch ex As Exception

        End Try

        Return ReturnVal

    End Function

    Public Function BuildShortPathPlusFile(BookID As String) As String

        'Previous Gutenberg releases
        '/etext06/9910100.txt
        'Newer Gutenberg releases
        '/1/0/16/1016/
        'Second version of Gutenberg catalog
        '/1/0/1016/1016.txt

        'Even earlier Gutenberg releases
        '/0/1013.txt

        Dim strBook As String = ""
        ' Every digit but the last becomes a folder, so "1016" gives "/1/0/1/1016/1016.txt".
        For CharX As Integer = 0 To BookID.Length - 2
            strBook = strBook & "/" & BookID.Substring(CharX, 1)
        Next CharX
        strBook = strBook & "/" & BookID & "/"
        strBook = strBook & BookID & ".txt"

        BuildShortPathPlusFile = strBook

    End Function

    Public Function BuildPathPlusFile(BookID As String) As String

        'Previous Gutenberg releases
        '/etext06/9910100.txt
        'Newer Gutenberg releases
        '/1/0/16/1016/
        '1/1/0013-.txt

        'Even earlier Gutenberg releases
        '/0/1013.txt

        Dim strBook As String = ""
        ' Every digit becomes a folder, so "1016" gives "/1/0/1/6/1016/1016.txt".
        For CharX As Integer = 0 To BookID.Length - 1
            strBook = strBook & "/" & BookID.Substring(CharX, 1)
        Next CharX
        strBook = strBook & "/" & BookID & "/"
        strBook = strBook & BookID & ".txt"

        BuildPathPlusFile = strBook

    End Function

    Private Sub ScanSourceFiles()
        '
        Const GOOD_TXT_SIZE As Long = 50
        'Some downloaded files are zero bytes and should be ignored
        Dim ReadyToCreateCatalogue As Boolean = True

        ' LS-R:
        If cFile.FileExists(IO.Path.Combine(sDataPath, LSFile)) And (cFile.Filesize(IO.Path.Combine(sDataPath, LSFile)) > GOOD_TXT_SIZE) Then
            ' Files of 50 bytes or less count as missing, since a fresh download can be zero
            ' bytes.
            lblLSRExists.Text = "YES"
            lblLSRExists.ForeColor = Color.Green
            lblLSRDate.Text = cFile.FileModifiedDate(IO.Path.Combine(sDataPath, LSFile))
        Else
            lblLSRExists.Text = "NO"
            lblLSRExists.ForeColor = Color.Red
            lblLSRDate.Text = "-"
            ReadyToCreateCatalogue = False
        End If

        ' Gutindex.all
        If cFile.FileExists(IO.Path.Combine(sDataPath, USCatalogFile)) And (cFile.Filesize(IO.Path.Combine(sDataPath, USCatalogFile)) > GOOD_TXT_SIZE) Then
            lblGUTINDEXExists.Text = "YES"
            lblGUTINDEXExists.ForeColor = Color.Green
            lblGUTINDEXDate.Text = cFile.FileModifiedDate(IO.Path.Combine(sDataPath, USCatalogFile))
        Else
            lblGUTINDEXExists.Text = "NO"
            lblGUTINDEXExists.ForeColor = Color.Red
            lblGUTINDEXDate.Text = "-"
            'Can't do much unless we actually have that
            ReadyToCreateCatalogue = False
        End If

        ' Enable ability to regen catalogue
        If ReadyToCreateCatalogue Then
            ' Regeneration needs both LS-R and GUTINDEX.ALL. The Australian catalogue is optional.
            cmdRegenCatalogue.Enabled = True
        Else
            cmdRegenCatalogue.Enabled = False
        End If

        ' Ozcat (.net.au)
        If cFile.FileExists(IO.Path.Combine(sDataPath, AusCatalogFile)) And (cFile.Filesize(IO.Path.Combine(sDataPath, AusCatalogFile)) > GOOD_TXT_SIZE) Then
            lblOZCATExists.Text = "YES"
            lblOZCATExists.ForeColor = Color.Green
            lblOZCATDate.Text = cFile.FileModifiedDate(IO.Path.Combine(sDataPath, AusCatalogFile))
        Else
            lblOZCATExists.Text = "NO"
            lblOZCATExists.ForeColor = Color.Red
            lblOZCATDate.Text = "-"
            'Not vital though
        End If

        ' Catalogue file gutindex2.txt
        If cFile.FileExists(IO.Path.Combine(sDataPath, yBook2CatalogueFile)) Then
            tssStatus.Text = "Catalogue last updated: " & Format(cFile.FileModifiedDate(IO.Path.Combine(sDataPath, yBook2CatalogueFile)), "hh:mm:ss MMMM dd, yyyy")
        Else
            tssStatus.Text = "No catalogue found"
        End If

        ' Lets the labels repaint before a long parse that may follow.
        Application.DoEvents()

    End Sub

    Private Sub cmdDLLSR_Click(sender As Object, e As EventArgs) Handles cmdDLLSR.Click

        ' Path.Combine adds a backslash when the URL does not end in a separator, so txtCatalogURL
        ' should end in "/".
        Dim URL As String = IO.Path.Combine(txtCatalogURL.Text, LSFile)
        DownloadCat(URL)

    End Sub

    Private Sub cmdDLGUTINDEX_Click(sender As Object, e As EventArgs) Handles cmdDLGUTINDEX.Click

        Dim URL As String = IO.Path.Combine(txtCatalogURL.Text, USCatalogFile)
        DownloadCat(URL)

    End Sub

    Private Sub cmdDLOzCat_Click(sender As Object, e As EventArgs) Handles cmdDLOzCat.Click

        Dim Response As MsgBoxResult = MsgBox("Some of the files on PG Australia are still copyrighted in the rest of the world. To incorporate files from the PG-OZ catalogue, please confirm you live in Australia.", MsgBoxStyle.OkCancel)

        If Response = MsgBoxResult.Ok Then
            ' Only the answer No goes on to download the Australian catalogue.
            Dim AFht As MsgBoxResult = MsgBox("You'll have to prove it with a bit of local knowledge. Tell me, are drop bears for real?", MsgBoxStyle.YesNo)
            If AFht = MsgBoxResult.No Then
                MsgBox("G'day mate! PG-OZ catalogue unlocked.")
                Dim URL As String = AusCatalogURL
                DownloadCat(URL)
            Else
                MsgBox("I'm sorry, but a real Australian would know the answer to that question.")
            End If
        End If

    End Sub

    Private Sub cmdWebLSR_Click(sender As Object, e As EventArgs) Handles cmdWebLSR.Click

        ' Plain concatenation, so txtCatalogURL must end in "/".
        Dim URL As String = txtCatalogURL.Text & LSFile
        DownloadInBrowser(URL)

    End Sub

    Private Sub DownloadInBrowser(URL As String)

        Dim msg As String = "The file '" & cFile.FileOnly(URL) & "' will be downloaded by your web browser. Once complete, save the file to " & sDataPath

        Dim Response As MsgBoxResult = MsgBox(msg, MsgBoxStyle.OkCancel)

        If Response = MsgBoxResult.Ok Then
            Dim ocls As clsWww = New clsWww()
            Call ocls.WebSiteVisit(URL)
            Dim RFIL As MsgBoxResult = MsgBox("Click OK when you've saved the file", MsgBoxStyle.OkCancel)
            If RFIL = MsgBoxResult.Ok Then
                'Update
                ScanSourceFiles()
            End If
        End If

    End Sub

    Private Sub cmdWEBGutIndex_Click(sender As Object, e As EventArgs) Handles cmdWEBGutIndex.Click

        Dim URL As String = txtCatalogURL.Text & USCatalogFile
        DownloadInBrowser(URL)

    End Sub

    Private Sub DownloadCat(URL As String)

        ' The flags are set before the download starts so the Finished handler routes to
        ' ExtractCatalog and not to reading.
        DL_CatalogFile = True
        DL_ReadAfter = False
        DL_URL = URL
        ' Catalogue files go to the data folder, where ScanSourceFiles and the parsers look for
        ' them.
        DL_LocalFile = sDataPath & cFile.FileOnly(URL)
        sInet.DownloadFileAsync(URL, DL_LocalFile)

    End Sub

    Private Sub frmCatalog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close by the user is cancelled and turned into a hide. Other close reasons go
        ' ahead.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            ExitForm()
        End If
    End Sub

    Private Sub ListView1_DoubleMouseClick(sender As Object, e As System.EventArgs) Handles ListView1.MouseDoubleClick
        DownloadAndRead()
    End Sub

    Private Sub ListView1_RetrieveVirtualItem(sender As Object, e As System.Windows.Forms.RetrieveVirtualItemEventArgs) Handles ListView1.RetrieveVirtualItem
        '
        'Purpose: Populate the ListItem in an on-demand manner
        'Input  : e.ItemIndex - index of the Item to populate
        '
        'Populate the ListView on-demand requestd through RetrieveVirtualItem event
        '
        'Caution: This code does not cover all scenarios like if the the underlying column
        'indicated by e.SubItemIndex doesn't have any values.
        Dim strItemIndex As String

        Dim curCollection As Collection

        If ListIsFiltered Then
            curCollection = colDisplayItems
        Else
            curCollection = colItems
        End If

        Try
            ' Collections are keyed from "1", so the 0-based ItemIndex is shifted by one. A
            ' missing key gives an "Unknown" row instead of an exception.
            strItemIndex = CStr(e.ItemIndex + 1)
            If curCollection.Contains(strItemIndex) Then
                e.Item = CType(curCollection(strItemIndex), ListViewItem)
            Else
                e.Item = New ListViewItem("Unknown")
                e.Item.SubItems.Add("-")
            End If
        Catch ex As Exception
            e.Item = New ListViewItem("Unknown")
        End Try

    End Sub

    Private Sub ListView1_SearchForVirtualItem(sender As Object, _
                                       e As SearchForVirtualItemEventArgs) _
                                       Handles ListView1.SearchForVirtualItem
        '
        'Purpose:  Return index of item which starts with a certain character
        '
        'Search for a string in Column 0 and move the focus to the appropriate ListViewItem
        '
        'Caution: Does not cover all scenarios like tolerating of non-existing
        'underlying column
        '
        Dim lvi As ListViewItem

        ' only text search: return the first item which starts with the sought character
        If e.IsTextSearch Then
            ' Always scans colItems. StartIndex is compared with the 1-based Tag, and e.Index is
            ' set to Tag - 1.
            For Each lvi In colItems
                If CInt(CType(lvi.SubItems(1), ListViewItem.ListViewSubItem).Tag) >= e.StartIndex Then
                    If (InStr(lvi.Text, e.Text, CompareMethod.Text) > 0) Then
                        e.Index = CInt(CType(lvi.SubItems(1), ListViewItem.ListViewSubItem).Tag) - 1
                        Exit For
                    End If
                End If
            Next lvi
        End If

    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        UpdateCurrent()
    End Sub

    Private Sub cmdAbout_Click(sender As Object, e As EventArgs)
        '
        Dim OfrmAbout As frmAbout = New frmAbout
        OfrmAbout.Show()

    End Sub

    Private Sub lblCatalogueDate_Click(sender As Object, e As EventArgs)

    End Sub


    Private Sub cmdWebOzCat_Click(sender As Object, e As EventArgs) Handles cmdWebOzCat.Click

        'GutIndex for Oz (Gutenberg.net.au) catalogue - PG-OZ (Project Gutenberg Australia)
        Dim URL As String = AusCatalogURL
        DownloadInBrowser(URL)

    End Sub

    Private Sub frmCatalog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call cSettingsW.ReadWindowSettings("Gutenberg", Me, True)
        Call cSettingsW.ReadColumnSettings("Gutenberg", ListView1)
        Call cLang.TranslateForm(Me)

    End Sub

    Private Sub cmdFindPrev_Click(sender As Object, e As EventArgs)
        FindPrev()
    End Sub

    ''' <summary>
    ''' The timer is stopped while the tick runs and restarted at the end. At a 500 ms interval the
    ''' filter runs about 1.5 s after the last keystroke, and only if the text differs from the last
    ''' applied filter.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles TimerFilter.Tick
        'Purpose : Use a filter timer if filterstring changes
        'This fires every half second, and if the current string and the last one differ
        'we sort

        TimerFilter.Stop()
        CountSinceKeypress += 1

        If CountSinceKeypress >= 3 Then
            'If stable for three ticks, then
            CountSinceKeypress = 0

            If strFilter <> txtSearch.Text Then

                If txtSearch.Text.Trim = "" Then
                    ListIsFiltered = False
                    Call DisplayFullList()
                Else
                    ListIsFiltered = True
                    DisplayFilteredList()
                End If

            End If
        End If

        TimerFilter.Start()

    End Sub

    Private Sub cmdClear_Click(sender As Object, e As EventArgs) Handles cmdClear.Click
        txtSearch.Clear()
        ' strFilter is reset so the next text typed is treated as a change.
        strFilter = ""
        ListIsFiltered = False
        DisplayFullList()
    End Sub

    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        CountSinceKeypress = 0
    End Sub

    ''' <summary>
    ''' Matches are renumbered from 1 so the keys line up with the virtual indexes. With no matches,
    ''' virtual mode stays off.
    ''' </summary>
    Private Sub DisplayFilteredList()

        colDisplayItems.Clear()
        strFilter = txtSearch.Text

        Dim CountItems As Integer

        For Each ListItem As ListViewItem In colItems
            ' Case-insensitive substring match on the title only.
            If (InStr(ListItem.Text, strFilter, CompareMethod.Text)) Then
                CountItems = CountItems + 1
                colDisplayItems.Add(ListItem, CStr(CountItems))
            End If
        Next

        Me.Text = "Project Gutenberg: " & colDisplayItems.Count & " items matching '" & strFilter & "'."

        ListView1.VirtualMode = False
        If colDisplayItems.Count > 0 Then
            ListView1.VirtualListSize = colDisplayItems.Count
            ListView1.VirtualMode = True
        End If

        ListView1.Refresh()

    End Sub

    Private Sub sInet_Progress(Message As String, State As InternetState) Handles sInet.Progress

        Try

            If State = InternetState.Finished Then

                tssStatus.Text = "Download finished"

                If sInet.DownloadFile(DL_URL, DL_LocalFile) Then

                    ' Zip files are unpacked into DL_DownloadPath before the book is read.
                    If cFile.ExtOnly(DL_LocalFile).ToLower = "zip" Then Call Unzip(DL_LocalFile, DL_DownloadPath)

                    ' DL_ReadAfter is checked first, so a book download never reaches
                    ' ExtractCatalog.
                    If DL_ReadAfter Then
                        Call ReadDownloadedFile()
                    ElseIf DL_CatalogFile Then
                        ExtractCatalog()
                    End If

                End If

            Else
                tssStatus.Text = Message
                If State = InternetState.ErrorState Then MsgBox(Message)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub ReadDownloadedFile()
        '
        'Read the freshly downloaded book
        DL_ReadAfter = False

        ' The file under its original name in the download folder.
        Dim strCurrFile As String = IO.Path.Combine(DL_DownloadPath, cFile.Fileroot(ShortFilename) & "." & cFile.ExtOnly(ShortFilename))
        Dim strLongFilename As String = IO.Path.Combine(DL_DownloadPath, LongFilename)

        If cFile.FileExists(strCurrFile) Then
            'Rename the file so it is the original filename
            cFile.EraseFile(strLongFilename)
            Rename(strCurrFile, strLongFilename)
        End If

        ' The long name is preferred. The short name is the fallback when the rename did not
        ' happen.
        If cFile.FileExists(strLongFilename) Then
            mvarFileToRead = strLongFilename
            Me.DialogResult = Windows.Forms.DialogResult.OK
            ExitForm()
        ElseIf cFile.FileExists(strCurrFile) Then
            mvarFileToRead = strCurrFile
            Me.DialogResult = Windows.Forms.DialogResult.OK
            ExitForm()
        Else
            mvarFileToRead = ""
            MsgBox(cLang.GetTranslation("Cannot determine the file name, please open manually from") & " " & txtDownloadPath.Text)
        End If

    End Sub

    Private Sub ExtractCatalog()
        '
        DL_CatalogFile = False

        ' A download under 5000 bytes that contains "<html>" is taken as an error page. It is
        ' copied to a .txt file and opened for the user, and the original is deleted so
        ' ScanSourceFiles will not count it.
        If cFile.Filesize(DL_LocalFile) < 5000 Then

            If (InStr(cFile.ReadUnicodeForcedF(DL_LocalFile), "<html>", CompareMethod.Text) <> 0) Then

                'Probably bad download as we've caught an error message
                cFile.CopyFile(DL_LocalFile, DL_LocalFile & ".txt")
                cFile.RunFile(DL_LocalFile & ".txt")
                cFile.EraseFile(DL_LocalFile)

                MsgBox("Failed to download " & DL_URL & ". Contents of file should display so you can work out the problem.")
                Exit Sub

            End If
        Else

            ScanSourceFiles()

        End If

    End Sub

End Class
