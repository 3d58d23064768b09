Imports System.IO
Imports System.Text
Imports LibLorbetoWin.Globals

''' <summary>
''' Catalogue window. Builds GutIndex2.txt in sDataPath from ls-R, GUTINDEX.ALL and, if present,
''' catalogue.txt. It shows the result in a virtual ListView and downloads the chosen book
''' asynchronously through sInet.
''' </summary>
Public Class frmGutenbergCatalog
    Inherits System.Windows.Forms.Form
    Private WithEvents sInet As New LibLorbeto.clsInternet

    Const LSFile As String = "ls-R"
    Const BooksHtml As String = "http://www.gutenberg.org/dirs/"

    Const BookRoot As String = "http://www.gutenberg.org/dirs/"
    Const USCatalogFile As String = "GUTINDEX.ALL"
    Const AusCatalogFile As String = "catalogue.txt"
    Const AusCatalogURL As String = "http://gutenberg.net.au/catalogue.txt"
    Const AusURL As String = "http://gutenberg.net.au/"
    Const PGOZTAG As String = "*PG-OZ*"
    Const yBook2CatalogueFile As String = "GutIndex2.txt"

    Private DL_URL As String = ""
    Private DL_LocalFile As String = ""
    Private DL_DownloadPath As String = ""
    Private DL_ReadAfter As Boolean = False
    Private DL_CatalogFile As Boolean = False

    Private Initialising As Boolean
    Private UnzipOK As Boolean
    Private InAustralia As Boolean
    Private sDataPath As String
    ''' <summary>
    ''' Short filename of selected file
    ''' </summary>
    ''' <remarks></remarks>
    Private ShortFilename As String
    Private LongFilename As String
    Private mvarFileToRead As String
    Private CountSinceKeypress As Integer = 0
    Private ListIsFiltered As Boolean
    Private strFilter As String
    Private AssociatesID As String = "YOUR-ASSOCIATES-ID"

    ''' <summary>
    ''' Empty after ResetPick or a failed read. ReadDownloadedFile sets it to the full path of the
    ''' downloaded book.
    ''' </summary>
    Public ReadOnly Property FileToRead() As String
        Get
            FileToRead = mvarFileToRead
        End Get
    End Property

    Public Sub New(DataPath As String, AssocID As String)
        MyBase.New()
        InitializeComponent()
        modGlobals.cLang.TranslateForm(Me)

        ' sDataPath must be set, with a trailing slash, before ReadSettings and ScanSourceFiles,
        ' which use it as a default and as the folder to check. Several paths below append file
        ' names to it directly.
        sDataPath = modGlobals.cFile.AddSlashIfMissing(DataPath)
        AssociatesID = AssocID
        ReadSettings()
        ScanSourceFiles()
    End Sub

    Private Sub cmdAmazon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAmazon.Click
        Dim sAmz As New LibLorbeto.clsAmazon
        Dim Title As String
        Title = Me.lblTitle.Text
        'remove *PG-OZ* tag
        Title = Replace(Title, PGOZTAG, "")
        sAmz.SeekOnAmazon(Title, True, AssociatesID)

    End Sub

    Private Sub cmdDefaults_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDefaults.Click
        txtCatalogURL.Text = BookRoot
        txtDLSource.Text = BookRoot
        txtDownloadPath.Text = sDataPath
    End Sub

    Private Sub cmdDownload_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDownload.Click
        UpdateCurrent()

        ' Cleared so completion saves the file without opening it; DownloadAndRead sets it True
        ' instead.
        DL_ReadAfter = False
        DownloadAndUnpack()
        ' The download is still running here; this message and opening the folder happen as soon
        ' as it has started.
        tssStatus2.Text = "Your book(s) have been saved to " & txtDownloadPath.Text
        Try
            cFile.RunFile(txtDownloadPath.Text)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub DownloadAndUnpack()
        Dim Title As String
        Dim OldFilename As String
        Dim sFileText As String
        Dim LineCount As Integer
        Dim CountSinceLastAlert As Integer
        Dim ShortOriginal As String

        'always save with the .txt filename, NOT the .zip
        'unzip files as we go
        '--------------------
        'Once download is finished, look to Internet for 
        'reply and find last item.
        '   processing: Internet reply=Ready

        'unzip and delete the zip file
        'If file is .TXT, find the Gutenberg header and remove any author notes at the head of the file
        '   processing: Internet reply=Namelist
        'Display the number of files downloaded
        '   processing: Internet reply=Ready
        'Sit and wait

        If cInternet.Busy Then
            MsgBox("Downloader busy")
            Exit Sub
        End If

        If txtUrl.Text = "-" Then
            MsgBox(cLang.GetTranslation("Please select a book from the list first"))
            Exit Sub
        End If

        If Not cFile.FolderExists(txtDownloadPath.Text) Then
            MsgBox(cLang.GetTranslation("Invalid output folder. Please fix it."))
            Exit Sub
        End If

        ShortFilename = Me.lblFilename.Text
        DL_URL = txtUrl.Text
        ' A "?" in the file name stands for an unknown character. The name after its first
        ' character is looked up in GutFiles.txt, and the character just before the last match
        ' fills the gap. For example, "?abc10.txt" found as ".../7abc10.txt" becomes "7abc10.txt".
        If InStr(Me.lblFilename.Text, "?") > 0 Then
            'does URL contain an ascii number?
            'use the filename of one of our sample gutindex entries to build the URL
            Dim sText As String = ""
            cFile.LoadTextFile(Path.Combine(sDataPath, "GutFiles.txt"), sText, False)
            Dim pos As Integer = InStrRev(sText, Mid(Me.lblFilename.Text, 2))
            If pos > 0 Then
                Dim i As String = Mid(sText, pos - 1, 1)
                ShortFilename = Replace(Me.lblFilename.Text, "?", i)
                DL_URL = Replace(DL_URL, Me.lblFilename.Text, ShortFilename)
            End If

        End If

        Try
            DL_DownloadPath = txtDownloadPath.Text
            Title = Me.lblTitle.Text
            cFile.CleanString(Title)
            Dim PreTitle As String = ""
            ' Moves the author to the front. "Emma by Jane Austen" gives PreTitle "Jane Austen - "
            ' and Title "Emma". The last " by " is used, matched without regard to case.
            If Title.ToLower.Contains(" by ") Then
                PreTitle = Mid(Title, InStrRev(Title, " by ", , CompareMethod.Text) + 4) & " - "
                Title = Strings.Left(Title, InStrRev(Title, " by ", , CompareMethod.Text))
                If Title.EndsWith(",") Then
                    Title = Title.Substring(0, Title.Length - 1)
                End If
                Title = Title.Trim
                Title = cText.RemoveDblSpaces(Title)
            End If
            ' The saved name combines author, title and the root of the short file name, e.g.
            ' "Jane Austen - Emma (GUT " & root & ").txt".
            LongFilename = PreTitle & Title & " (GUT " & cFile.Fileroot(ShortFilename) & ").txt"

            If DL_DownloadPath = "" Then
                DL_DownloadPath = sDataPath
            End If
            txtDownloadPath.Text = DL_DownloadPath

            DL_LocalFile = Path.Combine(DL_DownloadPath, LongFilename)
            ' Returns as soon as the download starts. DL_URL, DL_LocalFile, DL_DownloadPath and
            ' DL_ReadAfter carry the state to sInet_Progress, which finishes the job.
            sInet.DownloadFileAsync(DL_URL, DL_LocalFile)

        Catch ex As Exception
            Me.tssStatus.Text = ex.Message
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub cmdDownloadAndRead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDownloadAndRead.Click
        DownloadAndRead()
    End Sub
    ''' <summary>
    ''' Caller waits while file is downloading, then reads it
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DownloadAndRead()
        DL_ReadAfter = True
        DownloadAndUnpack()
    End Sub

    Private Sub cmdFind_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        FindFirst()
    End Sub

    Private Sub cmdFindNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        FindNext()
    End Sub

    Private Sub FindFirst()
        Dim sSearch As String = txtSearch.Text

        If sSearch = "" Then
            MsgBox(cLang.GetTranslation("Please enter one or more words to search for"))
            Exit Sub
        End If
        ' In virtual mode this search is answered by ListView1_SearchForVirtualItem, which matches
        ' the text anywhere in the title, ignoring case.
        Dim li As ListViewItem = ListView1.FindItemWithText(sSearch, False, 0)
        If li IsNot Nothing Then
            ListView1.FocusedItem = li
            li.Selected = True
            li.EnsureVisible()
            UpdateCurrent()
        Else
            MsgBox(cLang.GetTranslation("No matches"))
        End If
    End Sub
    Private Sub FindNext()
        Dim sSearch As String
        Dim FoundIndex As Integer
        Dim li As ListViewItem

        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        sSearch = LCase(txtSearch.Text)

        If sSearch = "" Then
            MsgBox(cLang.GetTranslation("Please enter one or more words to search for"))
            Exit Sub
        End If

        If ListView1.FocusedItem Is Nothing Then
            ListView1.FocusedItem = ListView1.Items.Item(0)
        End If
        li = ListView1.FindItemWithText(sSearch, False, CInt(ListView1.FocusedItem.SubItems(1).Tag) + 1)

        If li IsNot Nothing Then
            'new search OK
            ListView1.FocusedItem.Selected = False
            ListView1.FocusedItem = li
            li.Selected = True
            li.EnsureVisible()
            UpdateCurrent()
        Else
            'got to end of list, start again
            FindFirst()
        End If

    End Sub
    Private Sub FindPrev()
        Dim sSearch As String
        Dim FoundIndex As Integer
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        sSearch = LCase(Me.txtSearch.Text)

        If sSearch = "" Then
            MsgBox(cLang.GetTranslation("Please enter one or more words to search for"))
            Exit Sub
        End If
        If ListView1.FocusedItem Is Nothing Then
            ListView1.FocusedItem = ListView1.Items.Item(ListView1.Items.Count - 1)
        End If

        Dim li As ListViewItem
        ' The tag is the 1-based record number, so tag - 2 is the index of the item just before
        ' the focused one. The loop walks back to index 0, then falls back to FindFirst.
        For ThisItem As Integer = CInt(ListView1.FocusedItem.SubItems(1).Tag) - 2 To 0 Step -1
            li = ListView1.Items(ThisItem)
            If InStr(li.Text, sSearch, CompareMethod.Text) Then
                'Found a match
                ListView1.FocusedItem.Selected = False
                ListView1.FocusedItem = li
                li.Selected = True
                li.EnsureVisible()
                UpdateCurrent()
                Exit Sub
            End If
        Next
        'Not found, start again
        FindFirst()

    End Sub
    Private Sub cmdProxy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdProxy.Click
        Dim frm As New frmProxy

        frm.ShowDialog()

    End Sub

    Private Sub cmdRegenCatalogue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRegenCatalogue.Click


        If RegenVer2Catalogue() Then
            LoadVer2Catalogue()
        End If
    End Sub

    Private Function RegenVer2Catalogue() As Boolean
        Dim CatalogFile As String

        RegenVer2Catalogue = False

        ' Filtering is paused so the timer does not rebuild the list from colItems while the
        ' catalogue is rewritten and reloaded.
        TimerFilter.Stop()

        ' Order matters. ParseLSLR writes GutFiles.txt, which ParseVer2GutindexAll reads to check
        ' every index entry against real files.
        If ParseLSLR() Then
            If ParseVer2GutindexAll() Then
                RegenVer2Catalogue = True
                'GUTINDEX.ALL parsed OK
                'So parse catalogue.txt if it exists
                'This uses refined ls-R and GUTINDEX data to generate
                'a title dataset with the full filename as the key
                If cFile.FileExists(Path.Combine(sDataPath, AusCatalogFile)) Then
                    ParseAusCatalogue()
                End If
                ' Runs after ParseAusCatalogue so the appended PG-OZ lines are sorted in with the
                ' rest.
                SortVer2Catalogue()
            End If
        End If
        ScanSourceFiles()
        ' Reloads whatever GutIndex2.txt now holds, whether or not regeneration succeeded.
        LoadVer2Catalogue()

        TimerFilter.Start()

    End Function

    Private Sub SortVer2Catalogue()

        Dim CatalogFile As String = Path.Combine(sDataPath, yBook2CatalogueFile)
        Dim sortArray As New LibLorbeto.clsArray
        Dim i As Integer
        Dim sText() As String
        Dim sParts() As String
        Dim sNewText As String
        Dim sDelim As String = "#@#"
        tssStatus2.Text = "Sorting catalogue"
        Application.DoEvents()

        sText = cFile.ReadUnicodeFileIntoArray(CatalogFile)

        ' With fewer than three lines the file is left unsorted and unchanged.
        If UBound(sText) > 1 Then

            For i = 0 To sText.Length - 1

                ' Only the first comma splits: "<path>,<>,<>,<title>" gives "<path>" and
                ' "<>,<>,<title>". The rebuilt line "<>,<>,<title>#@#<path>" starts with the two
                ' constant empty fields, so sorting it orders the catalogue by title.
                sParts = Split(sText(i), ",", 2)
                If UBound(sParts) = 1 Then
                    'sParts(0) = """Why Johnny Can't Sell: Where are the capitalists with capital?""
                    'sParts(1) = <http://www.gutenberg.org/dirs/etext94/johnns10.txt>
                    'sNewText = title, (tab)"<url>"
                    sNewText = sParts(1) & sDelim & sParts(0)
                    'remove quotation marks
                    sNewText = Replace(sNewText, LibLorbeto.ConstPublic.ascii_DblQuote, "")
                    sText(i) = sNewText
                End If
            Next

            cArray.SortStrings(sText)
            For i = 0 To sText.Length - 1

                ' Undoes the swap: "<>,<>,<title>#@#<path>" becomes "<path>,<>,<>,<title>" again,
                ' the layout LoadVer2Catalogue expects.
                sParts = Split(sText(i), sDelim, 2)
                If UBound(sParts) = 1 Then
                    sNewText = sParts(1) & "," & sParts(0)
                    sText(i) = sNewText
                End If
            Next
            tssStatus2.Text = "Writing sorted catalogue"
            Application.DoEvents()
            cFile.WriteUnicodeForced(CatalogFile, Join(sText, vbCrLf))
            tssStatus2.Text = "Catalogue ready"
            Application.DoEvents()
        End If
    End Sub
    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ExitForm()
    End Sub

    Private Sub cmdWebCat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim sWww As New LibLorbeto.clsWww
        MsgBox("Your web browser will now open with the Gutenberg index displayed." & vbCrLf & _
        "Download the files 'LS-R' (NOT LS-lR!) " & _
        "and 'GUTINDEX.ALL' and save them to " & sDataPath & vbCrLf & _
        "Afterwards, click Regen Catalogue to create a catalogue from the data.")
        sWww.WebSiteVisit("http://www.gutenberg.net/dirs/")
        If MsgBox("Click OK once you've downloaded 'LS-R' and 'Gutindex.all'", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            ScanSourceFiles()
        End If
    End Sub

    Public Sub LoadCat()
        LoadVer2Catalogue()
    End Sub
    Private Sub LoadVer2Catalogue()
        '24/9/2016 using ListViewItems, based on Scores.vb

        Dim lvItem As ListViewItem
        Dim sParts() As String
        Dim CatalogFile As String = Path.Combine(sDataPath, yBook2CatalogueFile)
        Dim Cat2Text As String = ""
        Dim LineCount As Integer = 0

        Try
            TimerFilter.Stop()

            ' Virtual mode is turned off before colItems is cleared, so the ListView stops asking
            ' for items from a collection that is being emptied.
            ListView1.VirtualMode = False
            colItems.Clear()

            If Not cFile.FileExists(CatalogFile) Then
                Me.tssStatus.Text = "No catalogue file. See the SETUP tab to create one."
                Me.Text = "Project Gutenberg: Create a catalogue to begin."
                Exit Sub
            End If

            Application.DoEvents()

            '09/02/2014 101C - refine approach to fast listview filling
            If cFile.ReadUnicodeForced(CatalogFile, Cat2Text) Then
                Dim saLines() As String = Split(Cat2Text, vbCrLf)

                For Each sLine As String In saLines
                    If sLine.Trim.Length > 0 Then
                        ' Each catalogue line has four fields separated by ">,<":
                        ' "<path>,<>,<>,<title>" splits into "<path", "", "", "title>". Lines with
                        ' any other field count are skipped, and the leftover "<" and ">" are
                        ' stripped below.
                        sParts = Split(sLine, ">,<")
                        If sParts.Length = 4 Then
                            'record count
                            LineCount += 1

                            For i As Integer = 0 To sParts.Length - 1
                                sParts(i) = Replace(sParts(i), "<", "")
                                sParts(i) = Replace(sParts(i), ">", "")
                            Next

                            ' Item text is the title, subitem 3 is the file name, and lvItem.Tag
                            ' holds the full relative path that UpdateCurrent appends to the
                            ' download source.
                            lvItem = New ListViewItem(Trim(sParts(3)))
                            lvItem.SubItems.Add("")
                            lvItem.SubItems.Add("")
                            lvItem.SubItems.Add(cFile.FileOnly(sParts(0)))
                            lvItem.SubItems.Add("")
                            ' The 1-based record number is both this tag and the collection key.
                            ' ListView1_RetrieveVirtualItem looks items up by the key CStr(index +
                            ' 1), so keys must run 1..n with no gaps.
                            lvItem.SubItems(1).Tag = LineCount
                            lvItem.Tag = sParts(0)
                            colItems.Add(lvItem, CStr(LineCount))
                        End If
                    End If
                Next
            End If
            Me.DisplayFullList()
            TimerFilter.Start()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub DisplayFullList()
        If colItems.Count > 0 Then
            ListView1.VirtualListSize = colItems.Count
            ListView1.VirtualMode = True
        End If

        Me.Text = "Project Gutenberg: " & colItems.Count & " titles."
    End Sub
    Private Function Unzip(ByVal Zipfile As String, ByVal OutputFolder As String) As Boolean
        On Error GoTo L0
        Dim ok As Boolean

        Unzip = False

        cFile.MkMissingDir(OutputFolder)
        'LCase as we run this in both Linux and Windows
        If LCase(cFile.ExtOnly(Zipfile)) = "zip" Then
            Dim z As New LibLorbeto.SJZip.clsUnZip(Zipfile)
            ok = z.UnPackAll(OutputFolder)
            If ok Then
                Me.tssStatus2.Text = "Unpacked " & Zipfile & " to " & OutputFolder
                Unzip = True
            Else
                MsgBox("Error unpacking zip file")
            End If
        Else
            ' Anything other than a .zip is left alone and counts as success.
            Unzip = True
        End If

        Exit Function
L0:
        ' Error 75 is logged and execution resumes at the next statement. Any other error leaves
        ' Unzip False and shows its description in the status bar.
        If Err.Number <> 75 Then
            Me.tssStatus2.Text = "Unzip: " & Err.Description
        Else
            cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
            Resume Next
        End If
    End Function
    Private Sub ExitForm()
        StoreSettings()
        Me.Hide()
        Application.DoEvents()
    End Sub
    Private Sub StoreSettings()
        '15/08/2012 removed obsolete, unused 'MyBooks' entry

        cSettings.sSet("BookPath", Me.txtDownloadPath.Text)
        cSettings.sSet("GutenCatalogURL", Me.txtCatalogURL.Text)
        ' The key "GutenDownloadPath" holds the download source (mirror), not the save folder.
        ' ReadSettings reads it back into txtDLSource, so both must use the same key.
        cSettings.sSet("GutenDownloadPath", Me.txtDLSource.Text)
        cSettingsW.StoreWindowSettings("Gutenberg", Me)
        cSettingsW.StoreColumnSettings("Gutenberg", Me.ListView1)

    End Sub
    Public Sub ResetPick()
        mvarFileToRead = ""
    End Sub

    Private Sub ReadSettings()
        Try
            Me.txtDownloadPath.Text = cSettings.sGet("BookPath", sDataPath)
            If Not cFile.FolderExists(Me.txtDownloadPath.Text) Then
                Me.txtDownloadPath.Text = sDataPath
            End If

            Me.txtCatalogURL.Text = cSettings.sGet("GutenCatalogURL", BookRoot)
            Me.txtDLSource.Text = cSettings.sGet("GutenDownloadPath", BookRoot)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Function ParseLSLR() As Boolean
        Dim CatalogFile As String
        Dim i As Integer
        Dim j As Integer
        Dim InDir As Boolean

        ParseLSLR = False

        CatalogFile = Path.Combine(sDataPath, LSFile)
        If Not cFile.FileExists(CatalogFile) Then
            Exit Function
        End If

        Try
            Dim builder As New StringBuilder
            Dim DirectoryName As String = ""
            Dim sText() As String = cFile.ReadUnicodeFileIntoArray(CatalogFile)
            Dim FilenameOnly As String
            Dim StillReadingRecord As Boolean = False
            For Each sLine As String In sText
                If Not InDir Then


                    ' A directory header in ls-R starts with "." and ends with ":". For example,
                    ' "./1/0/10:" gives DirectoryName "/1/0/10". File lines follow until the next
                    ' blank line.
                    i = InStr(sLine, ".")
                    'find colon AFTER point
                    j = InStr(sLine, ":")
                    If i > 0 Then
                        If j > i + 1 Then
                            If i = 1 And j = Len(sLine) Then
                                'Found a directory deliniator
                                InDir = True
                                'Get directory name
                                DirectoryName = Mid(sLine, 2, Len(sLine) - 2)

                            End If
                        End If
                    End If
                Else
                    'already in directory

                    'is this an acceptable filetype?
                    'we don't want RTF or doc files
                    If Trim(sLine) = "" Then
                        InDir = False
                        Continue For
                    End If
                    FilenameOnly = cFile.ExtOnly(sLine).ToLower
                    If FilenameOnly = "" Then
                        'continue for - next line until we find something!
                        Continue For
                    End If
                    ' Accepts any extension that appears inside this string, so "htm" and "tx"
                    ' pass as well as "html", "txt" and "zip". Extensions such as "rtf" or "doc"
                    ' are skipped.
                    If Not "htmltxtzip".Contains(FilenameOnly) Then
                        Continue For
                    End If

                    Dim FullFilename As String
                    If StillReadingRecord Then
                        'work out the size of the filename field
                        Dim FilenamePos = InStrRev(sLine, " ")
                        FullFilename = DirectoryName & "/" & Trim(Mid(sLine, FilenamePos))
                    Else
                        ' Example: "/1/0/10" and "10.txt" give "/1/0/10/10.txt", the same form the
                        ' BuildPathPlusFile family produces for FindRec.
                        FullFilename = DirectoryName & "/" & sLine
                    End If

                    builder.AppendLine(FullFilename)
                    ParseLSLR = True


                End If
            Next
            ' GutFiles.txt is rewritten even when no file qualified; the function then returns
            ' False.
            cFile.WriteAsciiForced(Path.Combine(sDataPath, "GutFiles.txt"), builder.ToString)
        Catch ex As Exception
            cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function


    ''' <summary>
    ''' Parses new version of GUTINDEX.ALL
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ParseVer2GutindexAll() As Boolean
        Dim CatalogFile As String
        Dim sLine As String
        Dim inLineHead As Boolean

        ParseVer2GutindexAll = False

        CatalogFile = Path.Combine(sDataPath, USCatalogFile)
        If Not cFile.FileExists(CatalogFile) Then

            Exit Function
        End If

        Try
            Dim builder As New StringBuilder
            Dim filename As String
            Dim basefile As String = ""
            Dim BaseTitle As String = ""

            Dim GutFilesData() As String
            Dim UScatBook2 As Integer
            Dim UScatData() As String
            Dim rec As Integer
            Dim RecToSearchFor As String
            Dim FoundRec As Integer
            Dim SearchString As String
            Dim MatchFound As Boolean
            Dim Lang As String = "93"
            Dim pos1 As Integer
            Dim pos2 As Integer
            Dim lOffset As Integer
            Dim LineCount As Integer

            tssStatus2.Text = "Reading GutFiles.txt"
            Application.DoEvents()
            GutFilesData = cFile.ReadUnicodeFileIntoArray(Path.Combine(sDataPath, "GutFiles.txt"))
            tssStatus2.Text = "Sorting data"
            Application.DoEvents()
            UScatBook2 = GutFilesData.Length - 1
            ' FindRec is a binary search, so the ls-R list must be sorted before any lookup below.
            cArray.SortStrings(GutFilesData)

            ' Plain concatenation relies on sDataPath ending with a slash, which the constructor
            ' ensures.
            UScatData = cFile.ReadUnicodeFileIntoArray(sDataPath & USCatalogFile)

            tssStatus2.Text = "Writing data"
            Application.DoEvents()
            'books begin after "<<====LISTINGS==>>" as "Audiobooks" and "Etext #"
            Dim FieldCount As Integer = UScatData.Length
            For i As Integer = 0 To UScatData.Length - 1
                LineCount += 1
                MatchFound = False

                sLine = UScatData(i)
                sLine = sLine.Trim
                If sLine.Length > 0 Then

                    ' Everything before the listings marker is preamble. Once the marker is seen,
                    ' the flag stays set for the rest of the file.
                    If sLine.IndexOf("<==LISTINGS==>") >= 0 Then
                        inLineHead = True
                    End If

                    If LineCount >= 250 Then
                        tssStatus2.Text = "Line " & (i + 1) & " of " & FieldCount
                        Application.DoEvents()
                        LineCount = 0
                    End If

                    If inLineHead Then
                        If sLine.StartsWith("GUTINDEX.") Then
                            'GUTINDEX.ALL
                            'GUTINDEX.18
                            'GUTINDEX-OLD.19
                            'This is the only place we have the language code!
                            Lang = Strings.Right(sLine, 2)
                        ElseIf sLine.StartsWith("GUTINDEX-") Then
                            'GUTINDEX-ALL
                            'GUTINDEX-19
                            Lang = Strings.Right(sLine, 2)
                        End If
                        'modify filenames until (a) a file is found (b) all possibilities exhausted
                        'We're looking for /etext94/johnns10.txt
                        'EText-No. 1058.txt
                        'Be positive, and look for the last space
                        rec = InStrRev(sLine, " ")
                        ' The book number is taken from after the last space, e.g. "Some Title, by
                        ' Someone   12345" gives "12345".
                        If rec > 0 Then
                            'for new version no should be a number, not looking for old type
                            filename = Trim(Mid(sLine, rec))
                            basefile = filename
                            If IsNumeric(filename) Then
                                'look for files 9007-0.txt, etc

                                'look for 19593-0.txt

                                RecToSearchFor = BuildPathPlusFile(filename)

                                ' Candidate paths are tried in a fixed order, and the first hit
                                ' wins:
                                FoundRec = FindRec(GutFilesData, UScatBook2, RecToSearchFor)
                                If FoundRec = -1 Then
                                    'look for 22222-0.txt

                                    FoundRec = FindRec(GutFilesData, UScatBook2, _
                                              Replace(RecToSearchFor, ".txt", "-0.txt"))
                                    If FoundRec > 0 Then
                                        basefile = filename
                                        filename = filename & "-0"
                                    End If
                                End If
                                If FoundRec = -1 Then
                                    'look for 22222-8.txt

                                    FoundRec = FindRec(GutFilesData, UScatBook2, _
                                              Replace(RecToSearchFor, ".txt", "-8.txt"))
                                    If FoundRec > 0 Then
                                        basefile = filename
                                        filename = filename & "-8"
                                    End If
                                End If
                                If FoundRec = -1 Then
                                    'filename passed in is short
                                    'Look for files of the form "etext95/9666-0.txt
                                    RecToSearchFor = BuildShortPathPlusFile(filename)
                                    FoundRec = FindRec(GutFilesData, UScatBook2, RecToSearchFor)
                                End If
                                If FoundRec = -1 Then
                                    'look for 22222-0.txt
                                    FoundRec = FindRec(GutFilesData, UScatBook2, _
                                               Replace(RecToSearchFor, ".txt", "-0.txt"))
                                    If FoundRec > 0 Then
                                        basefile = filename
                                        filename = filename & "-0"
                                    End If
                                End If
                                If FoundRec = -1 Then
                                    'look for 22222-8.txt
                                    FoundRec = FindRec(GutFilesData, UScatBook2, _
                                               Replace(RecToSearchFor, ".txt", "-8.txt"))
                                    If FoundRec > 0 Then
                                        basefile = filename
                                        filename = filename & "-8"
                                    End If
                                End If

                                If FoundRec = -1 Then
                                    'I know of nothing saying if the numbers have 1 digit, or 2 digits  :(
                                    RecToSearchFor = BuildTinyPathPlusFile(filename)
                                    FoundRec = FindRec(GutFilesData, UScatBook2, RecToSearchFor)

                                End If
                                If FoundRec = -1 Then
                                    'look for 22222-8.txt
                                    FoundRec = FindRec(GutFilesData, UScatBook2, _
                                               Replace(RecToSearchFor, ".txt", "-8.txt"))
                                    If FoundRec > 0 Then
                                        basefile = filename
                                        filename = filename & "-8"
                                    End If
                                End If

                                If FoundRec = -1 Then
                                    'look for 22222-0.txt
                                    FoundRec = FindRec(GutFilesData, UScatBook2, _
                                               Replace(RecToSearchFor, ".txt", "-0.txt"))
                                    If FoundRec > 0 Then
                                        basefile = filename
                                        filename = filename & "-0"
                                    End If
                                End If


                                If FoundRec = -1 Then
                                    'Try the filename on its own
                                    'This handles files like "weeps10.aau"
                                    FoundRec = FindRec(GutFilesData, UScatBook2, filename)
                                End If
                            Else
                                'bad filename, not a number or a number-n
                                FoundRec = -1
                            End If
                            If FoundRec <> -1 Then
                                'filename in GutIndex matches ls-R file

                                pos1 = InStr(sLine, "[")
                                If pos1 > 0 Then
                                    sLine = Trim(Strings.Left(sLine, pos1 - 1))
                                End If
                                ' The catalogue path comes from the matched ls-R entry, not from
                                ' the candidate that was built.
                                BaseTitle = GutFilesData(FoundRec)

                                ' Removes the book number text from the line; the entry is kept
                                ' only if some title remains.
                                sLine = Trim(Replace(sLine, basefile, ""))
                                If Trim(sLine) <> "" Then
                                    'valid title with non-zero filesize
                                    MatchFound = True
                                End If

                            Else
                                'No file with that number found
                                'Look for filenames like "GslYY10.xx"
                                pos1 = InStr(sLine, "xx.x")
                                If pos1 > 0 Then
                                    'get letter code
                                    pos2 = InStrRev(sLine, "[", pos1) + 1
                                    lOffset = InStr(pos1, sLine, "]")
                                    If pos2 > 0 And lOffset > 0 Then
                                        basefile = filename
                                        ' Example: "[GslYYxx.xxx]" gives "GslYYxx.xxx". Dropping
                                        ' every "x" gives "GslYY.", and the dot becomes "10.txt",
                                        ' so the result is "GslYY10.txt".
                                        filename = Mid$(sLine, pos2, lOffset - pos2)
                                        filename = Replace(filename, "x", "")
                                        filename = Replace(filename, ".", "10.txt")
                                    End If
                                Else
                                    'add ".txt"
                                    filename = filename & ".txt"
                                End If
                                If Not cText.StringContains(sLine, "Audio:") Then

                                    'not flagged as an audiobook
                                    'Remove etext number from title
                                    If IsNumeric(Mid(sLine, 5, 4)) Then
                                        ' When characters 5 to 8 are digits, the first eight
                                        ' characters are dropped from the title.
                                        sLine = sLine.Substring(8).Trim
                                    End If

                                    ' Lang holds the code from the latest GUTINDEX heading above
                                    ' this line, or "93" before any heading.
                                    BaseTitle = Trim("/etext" & Lang) & "/" & filename
                                    If filename.StartsWith("?") Then
                                        ' Digits are tried from 9 down to 0, so the highest digit
                                        ' that exists in ls-R wins.
                                        For i2 As Integer = 9 To 0 Step -1
                                            FoundRec = FindRec(GutFilesData, UScatBook2, Replace(BaseTitle, "?", CStr(i2)))
                                            If FoundRec <> -1 Then
                                                BaseTitle = Replace(BaseTitle, "?", CStr(i2))
                                                filename = Replace(filename, "?", CStr(i2))
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    'Remove language code 
                                    'can't do this AFTER we select a temp filename, it'll return a fail code
                                    'Don't bother with removing language code at the top, as for most languages there isn't an old catalogue to replace


                                    'dropped language string in favour of code above
                                    pos1 = InStr(sLine, "[")
                                    If pos1 > 0 Then
                                        sLine = Trim(Strings.Left(sLine, pos1 - 1))
                                    End If
                                    sLine = sLine.Trim
                                    If sLine.Length > 0 Then
                                        If FindRec(GutFilesData, UScatBook2, BaseTitle) <> -1 Then
                                            'filename in GutIndex matches ls-R file
                                            MatchFound = True
                                        End If

                                    End If


                                End If
                            End If

                            ' Each matched entry becomes one four-field line,
                            ' <path>,<>,<>,<title>, which SortVer2Catalogue and LoadVer2Catalogue
                            ' split on.
                            If MatchFound Then
                                'Always enclose title in quotes, 
                                'as it'll have a comma in many cases


                                builder.Append(cXML.Enclose(BaseTitle, "<", ">,"))
                                builder.Append("<>,")
                                builder.Append("<>,")
                                builder.AppendLine(cXML.Enclose(sLine, "<", ">"))
                            End If

                        End If
                    End If
                End If
            Next
            cFile.WriteAsciiForced(Path.Combine(sDataPath, yBook2CatalogueFile), builder.ToString)
            tssStatus2.Text = "Catalogue file saved"
            Application.DoEvents()
            ' Returns True whenever GUTINDEX.ALL had any lines, even if no entry matched a file.
            If FieldCount > 0 Then
                ParseVer2GutindexAll = True
            End If
        Catch ex As Exception
            tssStatus.Text = ex.Message
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function

    Private Sub ParseAusCatalogue()
        'Line Format

        ' title,Author, format (html or txt),Subject(s)

        ' <ROOT/filename,<title *PG-OZ*>
        'output file is GUT.TXT format, each non-empty field enclosed in <>,
        ' This line <ROOT/filename>,<title *PG-OZ*><>,<>,<author>
        'This line </root/filename><>,<>,<>,<title *PG-OZ*><author><format><subject,subject2,subject3>

        Dim builder As New StringBuilder
        Dim sTitle As String = "" 'title
        Dim sAuthor As String = "" 'Author
        Dim sFilename As String = "" 'filename
        Dim sFormat As String 'format (html or txt)
        Dim sLine As String
        Dim i As Integer
        Dim sParts() As String

        ' Plain concatenation relies on sDataPath ending with a slash.
        If Not cFile.FileExists(sDataPath & AusCatalogFile) Then
            MsgBox("PG Australia file 'catalogue.txt' not found. Please download again, and make sure you save the file in " & sDataPath)
            Exit Sub
        End If

        tssStatus2.Text = "Adding PG-OZ files"
        Application.DoEvents()

        'format for catalogue.txt is
        '6979,
        'Australian-Italian Insurance and Accumulated Funds Life Tables and Pension Upgrading/ALSC Inc.,html,Mortality Tables; Life Tables; Insurance; Business Mathematics; Mathematics; Accumulated Funds; Annuites; Endowments,
        Dim sText() As String = cFile.ReadUnicodeFileIntoArray(Path.Combine(sDataPath, AusCatalogFile))
        For i = 0 To sText.Length - 1
            ' Splits into at most four parts, so commas in the fourth field stay in it. Lines with
            ' fewer than four fields are skipped.
            sParts = Split(sText(i), ",", 4)

            If sParts.Length = 4 Then
                sFilename = sParts(0)
                sTitle = sParts(1)
                sFormat = sParts(2)
                Dim sSubjects As String = Trim(sParts(3))
                If LCase(sFormat) = "html" Then
                    If Strings.Right(sTitle, 1) <> "h" Then
                        'HTML file, not txt, need to add an "H"!
                        sTitle = sTitle & "h"
                    End If
                    ' Produces the same four-field layout. For example, folder "a", name "b" and
                    ' format html give "</a/bh.html>,<>,<>,<subjects *PG-OZ*>". The tag in the
                    ' title field is what UpdateCurrent uses to pick AusURL.
                    builder.Append("</" & sFilename & "/" & sTitle & ".html>,")
                Else
                    builder.Append("</" & sFilename & "/" & sTitle & ".txt>,")
                End If

                builder.Append("<>,")
                builder.Append("<>,")
                builder.AppendLine("<" & sSubjects & " " & PGOZTAG & ">")
            End If

        Next
        ' Appends to the file ParseVer2GutindexAll has just written, so it must run after that
        ' parse and before sorting.
        cFile.AppendToUnicodeFile(Path.Combine(sDataPath, yBook2CatalogueFile), builder.ToString)
        tssStatus2.Text = "Catalogue generated"
        Application.DoEvents()
    End Sub

    Private Sub UpdateCurrent()
        'read the focused item from the listview and display it in the components below

        If ListView1.FocusedItem Is Nothing Then
            ' "-" in txtUrl is the marker DownloadAndUnpack checks for "nothing selected".
            Me.lblFilename.Text = "-"
            Me.txtUrl.Text = "-"
            Me.lblTitle.Text = "-"
            Exit Sub
        End If

        Dim li As ListViewItem = ListView1.FocusedItem

        Dim TempStr As String = li.Text

        Me.lblTitle.Text = TempStr

        Dim sURL As String

        ' Entries tagged PG-OZ download from AusURL; all others download from the mirror in
        ' txtDLSource.
        If cText.StringContains(li.Text, PGOZTAG) Then
            sURL = AusURL & Mid(CStr(li.Tag), 2)
        Else
            sURL = Me.txtDLSource.Text & Mid(CStr(li.Tag), 2)
        End If
        Me.lblFilename.Text = cFile.FileOnly(sURL)

        Me.txtUrl.Text = sURL

    End Sub

    ''' <summary>
    ''' Binary search over a string array that must already be sorted ascending, as
    ''' ParseVer2GutindexAll does with cArray.SortStrings before calling it; on an unsorted array
    ''' matches are missed. Returns the index of an exact match or -1, and a RecCount of 0 returns
    ''' -1 at once.
    ''' </summary>
    Private Function FindRec(ByRef sArray() As String, RecCount As Integer, RecToFind As String) As Integer
        Dim FoundRec As Integer
        Dim FoundMatch As Boolean
        On Error GoTo L0

        Dim bottom As Integer
        Dim top As Integer

        bottom = 0
        top = RecCount - 1
        If RecCount = 0 Then FindRec = -1 : Exit Function


        'first test if the FIRST record in the array is the one we're looking for
        If sArray(bottom) = RecToFind Then
            FoundRec = 0
            FoundMatch = True
        ElseIf sArray(top) = RecToFind Then
            FoundRec = top
            FoundMatch = True
        End If

        ' Each pass tests both ends as well as the midpoint, then keeps the half that can still
        ' hold the value. Example: 7 entries, bottom 0, top 6, midpoint 3; if entry 3 sorts after
        ' the target, top becomes 2.
        Do While bottom <= top And Not FoundMatch
            FoundRec = (bottom + top) \ 2 'adds bottom to top and divides by 2. This rounds down for odd numbers
            If sArray(bottom) = RecToFind Then
                FoundRec = bottom
                FoundMatch = True
            ElseIf sArray(top) = RecToFind Then
                FoundRec = top
                FoundMatch = True
            ElseIf sArray(FoundRec) = RecToFind Then
                'found it !
                FoundMatch = True
            ElseIf sArray(FoundRec) > RecToFind Then
                'greater!
                top = FoundRec - 1
            ElseIf sArray(FoundRec) < RecToFind Then
                'less
                bottom = FoundRec + 1
            End If
        Loop
        If FoundMatch Then
            FindRec = FoundRec
            Exit Function
        End If
        FindRec = -1
        Exit Function
' Any runtime error, such as an index outside the array, is logged and execution resumes at the
' next statement, so the search carries on instead of throwing to the caller.
L0:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Function

    Public Function BuildTinyPathPlusFile(ByVal BookID As String) As String
        'Takes just BookID from a file and builds PAth information from that
        'This builds the information for new GutFiles.txt
        'file
        'if number is 532345 this creates /5/532345/532345.txt 
        Dim sTemp As String = ""
        Try

            sTemp = "/" & BookID.Substring(0, 1) & "/" & BookID & "/" & BookID & ".txt"

        Catch ex As Exception
        End Try
        ' An empty BookID throws inside the Try, so the result is "".
        BuildTinyPathPlusFile = sTemp
    End Function
    Public Function BuildShortPathPlusFile(ByVal BookID As String) As String
        'Takes just BookID from a file and builds PAth information from that
        'This builds the information for new GutFiles.txt
        'file
        'if number is 532345 this creates /5/3/2/3/4/532345/532345.txt 
        Dim sTemp As String = ""
        Dim i As Integer
        ' All digits but the last become folders; for example, "9" gives "/9/9.txt".
        For i = 0 To BookID.Length - 2
            sTemp = sTemp & "/" & BookID.Substring(i, 1)
        Next
        sTemp = sTemp & "/" & BookID & "/" 'add "/BookID/"

        sTemp = sTemp & BookID & ".txt" 'add BookID.txt
        BuildShortPathPlusFile = sTemp
    End Function

    Public Function BuildPathPlusFile(ByVal BookID As String) As String
        'Takes just BookID from a file and builds PAth information from that
        'This builds the information for new GutFiles.txt
        'file
        'if number is 532345 this creates /5/3/2/3/4/5/532345/532345.txt 
        Dim sTemp As String = ""
        Dim i As Integer
        ' Every digit becomes a folder; for example, "9" gives "/9/9/9.txt".
        For i = 0 To BookID.Length - 1
            sTemp = sTemp & "/" & BookID.Substring(i, 1)
        Next
        sTemp = sTemp & "/" & BookID & "/" 'add "/BookID/"

        sTemp = sTemp & BookID & ".txt" 'add BookID.txt
        BuildPathPlusFile = sTemp
    End Function
    ''' <summary>
    ''' Checks which Gutenberg source files are present
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ScanSourceFiles()
        'GutLS-R: /eBooks/etext92/93/9387/9387.txt
        'GutLS-R: /eBooks/etext92/93/9387-8.txt
        '10/31/2014 checking worked, increased to 50 bytes
        Dim FilesExist As Boolean = True
        'does ls-R exist?
        'must size >50
        If cFile.FileExists(Path.Combine(sDataPath, LSFile)) And cFile.Filesize(Path.Combine(sDataPath, LSFile)) > 50 Then
            Me.lblLSRExists.Text = "YES"
            Me.lblLSRExists.ForeColor = Color.Green
            Me.lblLSRDate.Text = cFile.FileModifiedDate(Path.Combine(sDataPath, LSFile))
        Else
            Me.lblLSRExists.Text = "NO"
            Me.lblLSRExists.ForeColor = Color.Red
            Me.lblLSRDate.Text = "-"
            FilesExist = False
        End If

        'does GUTINDEX.ALL exist?
        If cFile.FileExists(Path.Combine(sDataPath, USCatalogFile)) And cFile.Filesize(Path.Combine(sDataPath, USCatalogFile)) > 50 Then
            Me.lblGUTINDEXExists.Text = "YES"
            Me.lblGUTINDEXExists.ForeColor = Color.Green
            Me.lblGUTINDEXDate.Text = cFile.FileModifiedDate(Path.Combine(sDataPath, USCatalogFile))
        Else
            Me.lblGUTINDEXExists.Text = "NO"
            Me.lblGUTINDEXExists.ForeColor = Color.Red
            Me.lblGUTINDEXDate.Text = "-"
            FilesExist = False
        End If
        'activate the generate catalogue button?
        If FilesExist Then
            ' Generating is allowed only when ls-R and GUTINDEX.ALL are both present and larger
            ' than 50 bytes; catalogue.txt is optional.
            Me.cmdRegenCatalogue.Enabled = True
        Else
            Me.cmdRegenCatalogue.Enabled = False
        End If

        'does catalogue.txt exist - we are now incorporating this with gutenberg!
        If cFile.FileExists(Path.Combine(sDataPath, AusCatalogFile)) And cFile.Filesize(Path.Combine(sDataPath, AusCatalogFile)) > 50 Then
            Me.lblOZCATExists.Text = "YES"
            Me.lblOZCATExists.ForeColor = Color.Green
            Me.lblOZCATDate.Text = cFile.FileModifiedDate(Path.Combine(sDataPath, AusCatalogFile))
        Else
            Me.lblOZCATExists.Text = "NO"
            Me.lblOZCATExists.ForeColor = Color.Red
            Me.lblOZCATDate.Text = "-"
        End If
        'does GutIndex2 exist?
        If cFile.FileExists(Path.Combine(sDataPath, yBook2CatalogueFile)) Then
            Me.tssStatus.Text = "Catalogue last updated: " & Format(cFile.FileModifiedDate(Path.Combine(sDataPath, yBook2CatalogueFile)), "hh:mm:ss MMMM dd, yyyy")
        Else
            Me.tssStatus.Text = "No catalogue found"
        End If
        Application.DoEvents()
    End Sub

    Private Sub cmdDLLSR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDLLSR.Click
        ' Path.Combine inserts a backslash when the URL lacks a trailing separator, so the
        ' catalogue URL should end with "/".
        Dim sURL As String = Path.Combine(Me.txtCatalogURL.Text, LSFile)
        DownloadCat(sURL)
    End Sub

    Private Sub cmdDLGUTINDEX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDLGUTINDEX.Click
        Dim sURL As String = Path.Combine(Me.txtCatalogURL.Text, USCatalogFile)
        DownloadCat(sURL)
    End Sub

    Private Sub cmdDLOzCat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDLOzCat.Click
        If MsgBox("Some of the files on PG Australia are still copyrighted in the rest of the world. To incorporate files from the PG-OZ catalogue, please confirm you live in Australia.", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            ' Answering No unlocks the download; Yes refuses it.
            If MsgBox("You'll have to prove it with a bit of local knowledge. Tell me, are drop bears for real?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                MsgBox("G'day mate! PG-OZ catalogue unlocked.")
                Dim sURL As String = AusCatalogURL
                DownloadCat(sURL)
            Else
                MsgBox("I'm sorry, but a real Australian would know the answer to that question.")
            End If
        End If
    End Sub
    Private Sub cmdWebLSR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWebLSR.Click
        ' Plain concatenation, so txtCatalogURL must end with "/". The Download buttons use
        ' Path.Combine instead.
        Dim sURL As String = txtCatalogURL.Text & LSFile
        DownloadInBrowser(sURL)
    End Sub
    Private Sub DownloadInBrowser(URL As String)
        If MsgBox("The file '" & cFile.FileOnly(URL) & "' will be downloaded by your web browser. Once complete, save the file to " & sDataPath, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Dim sWww As New LibLorbeto.clsWww
            sWww.WebSiteVisit(URL)
            If MsgBox("Click OK when you've saved the file", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                ScanSourceFiles()
            End If
        End If
    End Sub
    Private Sub cmdWEBGutIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWEBGutIndex.Click
        Dim sURL As String = txtCatalogURL.Text & USCatalogFile
        DownloadInBrowser(sURL)
    End Sub

    Private Sub DownloadCat(ByVal URL As String)
        DL_CatalogFile = True
        DL_ReadAfter = False
        DL_URL = URL
        ' Saved into sDataPath under the URL's own file name, which is the name ScanSourceFiles
        ' and the parsers look for. Relies on sDataPath ending with a slash.
        DL_LocalFile = sDataPath & cFile.FileOnly(DL_URL)
        sInet.DownloadFileAsync(URL, DL_LocalFile)
    End Sub

    Private Sub frmCatalog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing by the user only hides the form, so the same instance keeps its loaded list and
        ' can be shown again. Other close reasons go ahead.
        Select Case e.CloseReason
            Case CloseReason.UserClosing
                'X in title bar
                e.Cancel = True
                ExitForm()
        End Select

    End Sub


    Private Sub ListView1_DoubleMouseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.MouseDoubleClick
        DownloadAndRead()
    End Sub
    Dim colItems As New Collection
    Dim colDisplayItems As New Collection
    Dim cArray As New LibLorbeto.clsArray
    Private Sub ListView1_RetrieveVirtualItem(ByVal sender As Object, ByVal e As RetrieveVirtualItemEventArgs) Handles ListView1.RetrieveVirtualItem
        ' ======================================================================================================= 
        ' 
        '   The event passes the index of the requested item.  All we have to do is create the 
        '   ListViewItem from whatever backing datastor we're using and return it. 
        '   Note:  If the list is filtered, we use the filtered list
        ' 
        ' ======================================================================================================= 
        Dim sSearch As String

        Dim iListToUse As Collection
        If Me.ListIsFiltered Then
            iListToUse = colDisplayItems
        Else
            iListToUse = colItems
        End If

        ' ------------------------------------------------------------------------------------------------------- 
        '   We'll take this simple exception handler to avoid volomes of validation code.  All it's going to 
        '   do is effectively trap for stuff like missing objects, invalid indexes, etc., and return a 
        '   placeholder item as the user scrolls on the ListView.
        ' ------------------------------------------------------------------------------------------------------- 
        Try
            ' Collection keys are 1-based strings, so list index 0 is key "1".
            sSearch = CStr(e.ItemIndex + 1)

            If iListToUse.Contains(sSearch) Then
                e.Item = CType(iListToUse.Item(sSearch), ListViewItem)
            Else
                e.Item = New ListViewItem("Unknown")
                e.Item.SubItems.Add("-")
            End If

        Catch ex As Exception
            '       Return an item that tells the user something's amiss 
            e.Item =
             New ListViewItem("Unknown")
        End Try

    End Sub
    Private Sub ListView1_SearchForVirtualItem(ByVal sender As Object, ByVal e As System.Windows.Forms.SearchForVirtualItemEventArgs) Handles ListView1.SearchForVirtualItem
        ' ======================================================================================================= 
        ' 
        '   The event passes the search criteria like text to search for, starting index for the search, etc. 
        '   We're only handling simple text searches here.  Return the index of the item that matches the 
        '   search criteria.  
        ' ======================================================================================================= 
        Dim i As Integer, ic As Integer
        Dim sSearchFields() As String
        Dim sSearchString As String

        If e.IsTextSearch Then
            ' Always scans the full list, colItems, and turns the 1-based tag back into a 0-based
            ' index for e.Index.
            For Each item As ListViewItem In colItems
                If CInt(item.SubItems(1).Tag) >= e.StartIndex AndAlso InStr(item.Text, e.Text, CompareMethod.Text) > 0 Then
                    e.Index = CInt(item.SubItems(1).Tag) - 1
                    Exit For
                End If
            Next
        End If
    End Sub


    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        UpdateCurrent()
    End Sub

    Private Sub cmdAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim frm As New frmAbout
        frm.Show()
    End Sub

    Private Sub lblCatalogueDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdWebOzCat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWebOzCat.Click
        Dim sURL As String = AusCatalogURL
        DownloadInBrowser(sURL)
    End Sub

    Private Sub frmCatalog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        cSettingsW.ReadWindowSettings("Gutenberg", Me, True)
        cSettingsW.ReadColumnSettings("Gutenberg", Me.ListView1)
        modGlobals.cLang.TranslateForm(Me)

    End Sub

    Private Sub cmdFindPrev_Click(sender As Object, e As EventArgs)
        FindPrev()
    End Sub


    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles TimerFilter.Tick
        'This checks every half second

        'What we're looking to do is Start when the program is loaded, stop when we type something
        'restart if the user stops typing for a moment - then filter
        TimerFilter.Stop()
        ' The interval is 500 ms and TextChanged resets the count, so filtering waits for three
        ' quiet ticks, about 1.5 seconds after the last keypress.
        CountSinceKeypress += 1
        If CountSinceKeypress >= 3 Then
            CountSinceKeypress = 0
            '1. Reset listview to used a filtered list and screen
            If strFilter <> txtSearch.Text Then
                'If "zarniwoop chair" <> "zarniwoop chai"
                If txtSearch.Text.Trim = "" Then
                    'the search was deleted or empty
                    ListIsFiltered = False
                    DisplayFullList()
                Else
                    ListIsFiltered = True
                    DisplayFilteredList()
                End If
            End If
        End If
        ' Restarted on every tick, so the timer keeps running except while the catalogue is loaded
        ' or rebuilt.
        TimerFilter.Start()
    End Sub

    Private Sub cmdClear_Click(sender As Object, e As EventArgs) Handles cmdClear.Click
        txtSearch.Clear()
        strFilter = ""
        ListIsFiltered = False
        DisplayFullList()

    End Sub

    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        CountSinceKeypress = 0
    End Sub

    Private Sub DisplayFilteredList()
        colDisplayItems.Clear()
        strFilter = txtSearch.Text


        Dim count As Integer
        For Each item As ListViewItem In colItems
            If InStr(item.Text, strFilter, CompareMethod.Text) <> 0 Then
                count += 1
                ' Filtered keys are renumbered 1..count so the virtual lookup by index still
                ' works; each item keeps its full-list number in SubItems(1).Tag.
                colDisplayItems.Add(item, CStr(count))
            End If
        Next
        Me.Text = "Project Gutenberg: " & colDisplayItems.Count & " items matching '" & strFilter & "'."

        'if the list is not in virtual mode, and we set VirtualListSize, the list will beome virtual.
        'if we set VirtualListSize to 0 first and then to a value, it becomes virtual, and we can re-run
        'the virtual list procedures.
        ListView1.VirtualMode = False
        ' With no matches, VirtualListSize is left unchanged and the list stays out of virtual
        ' mode.
        If colDisplayItems.Count > 0 Then
            ListView1.VirtualListSize = colDisplayItems.Count
            ListView1.VirtualMode = True
        End If
        ListView1.Refresh()
    End Sub

    Private Sub sInet_Progress(ByVal Message As String, ByVal State As LibLorbeto.InternetState) Handles sInet.Progress
        Try
            If State = LibLorbeto.InternetState.SKTCLOSED Then
                Me.tssStatus.Text = "Download finished"
                ' The follow-up steps run only when this call returns True. Unzip runs only for
                ' .zip files, and reading takes priority over catalogue handling when both flags
                ' are set.
                If sInet.DownloadFile(DL_URL, DL_LocalFile) Then
                    If cFile.ExtOnly(DL_LocalFile).ToLower = "zip" Then
                        Unzip(DL_LocalFile, DL_DownloadPath)
                    End If

                    If DL_ReadAfter Then
                        ReadDownloadedFile()
                    ElseIf DL_CatalogFile Then
                        ExtractCatalog()
                    End If
                End If

            Else
                Me.tssStatus.Text = Message
                If State = LibLorbeto.InternetState.SKTERR Then
                    MsgBox(Message)

                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' In the calling programme, wait until file ready, then use FileToRead to
    ''' gain access to the file
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadDownloadedFile()
        'name of file just downloaded
        Dim sOldFile As String
        Dim sNewFile As String

        ' Cleared first so a later download does not open the reader again.
        DL_ReadAfter = False 'disable auto-reader if triggers
        sOldFile = Path.Combine(DL_DownloadPath, cFile.Fileroot(ShortFilename) & "." & cFile.ExtOnly(ShortFilename))
        sNewFile = Path.Combine(DL_DownloadPath, LongFilename)
        ' The short name in the download folder is renamed to the long name, replacing any file
        ' already there. The long name is preferred, then the short one; if neither exists,
        ' FileToRead is left empty.
        If cFile.FileExists(sOldFile) Then
            cFile.EraseFile(sNewFile)
            Rename(sOldFile, sNewFile)
        End If

        If cFile.FileExists(sNewFile) Then
            mvarFileToRead = sNewFile
            ' The form is hidden rather than closed, so the caller can read FileToRead and
            ' DialogResult afterwards.
            Me.DialogResult = Windows.Forms.DialogResult.OK 'send events to reader
            ExitForm()

        ElseIf cFile.FileExists(sOldFile) Then
            mvarFileToRead = sOldFile
            Me.DialogResult = Windows.Forms.DialogResult.OK 'send events to reader
            ExitForm()
        Else
            mvarFileToRead = ""
            MsgBox(cLang.GetTranslation("Cannot determine the file name, please open manually from") & " " & Me.txtDownloadPath.Text)
        End If
    End Sub

    Private Sub ExtractCatalog()
        '10/06/2017 migrate code to Win and Linux versions of project Gutenberg

        Me.DL_CatalogFile = False
        ' A file under 5000 bytes containing "<html>" is taken as an error page: it is copied to a
        ' .txt file, shown, and the original is deleted. Small files without that text are left as
        ' they are, and the source list is not rescanned.
        If cFile.Filesize(DL_LocalFile) < 5000 Then
            'we have a file less than 5k so it's probably a bad downloads
            Dim sContents As String
            sContents = cFile.ReadUnicodeForcedF(DL_LocalFile)
            If InStr(sContents, "<html>", CompareMethod.Text) Then
                cFile.CopyFile(DL_LocalFile, DL_LocalFile & ".txt")
                cFile.RunFile(DL_LocalFile & ".txt")
                cFile.EraseFile(DL_LocalFile) 'delete the dud catalogue file.

                MsgBox("Failed to download " & DL_URL & ". Contents of file should display so you can work out the problem.")
                Exit Sub
            End If

        Else
            Me.ScanSourceFiles()
        End If
    End Sub
End Class
