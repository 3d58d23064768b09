' Lets the user browse scene backups kept in the project's auto-backup folder and view them
' read-only. On load, each backup subfolder that holds at least one file becomes a child of a
' single root node. Clicking a node fills the list with loose RTF files from that folder plus the
' entries inside its SequentialSceneBackups.zip. When filter text is given, only files whose plain
' text contains it are listed. Each list item's Tag holds the file's full path, prefixed with "*"
' when the file lives inside the zip, and selecting an item uses that prefix to choose between
' unzipping and reading from disk before showing the contents.
Option Strict On
Option Explicit On

Imports LibLorbeto.SJFile.modFile
Imports LibLorbetoWin.Globals.modGlobals
Imports LibLorbeto.modText
Imports LibLorbeto.SJZip
Imports LibLorbeto
Imports LibLorbetoWin
Imports LibYW7

Friend Class frmBackupViewer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set once in the constructor; its ProjectPath locates the auto-backup folder for both the
    ''' tree and the file list.
    ''' </summary>
    Private cProject As clsProject
    ''' <summary>
    ''' True while FillSelectedFiles rebuilds the list, so that selection-change events raised by
    ''' the rebuild do not load a file into the preview.
    ''' </summary>
    Private Suppress As Boolean
    Public Sub New(ProjectClass As clsProject)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        cProject = ProjectClass

    End Sub

    Private Sub cmdExit_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdExit.Click

        Close()
        cDelay.DoEvents() 'process other deferred events (sets focus back to calling form)

    End Sub

    Private Sub frmBackupViewer_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load

        Icon = My.Resources.yWriter7ico

        ' Translation runs only for non-English languages; English captions come from the
        ' designer.
        If cLang.CurrentLanguage <> "English" Then cLang.TranslateForm(Me)

        FillFolders()

    End Sub

    Private Sub FillFolders()

        Const AutoBackupsFolder As String = "AutoBackups"

        Dim lstSubfolders As New clsCollection(Of String)
        Dim bp As New clsBackupProject

        Try
            TreeView1.Nodes.Clear()

            ' If no subfolders are found the tree stays empty and no root node is added.
            cFile.FillFolders(bp.AutobackupsFolder(cProject.ProjectPath), lstSubfolders)
            If lstSubfolders.Count = 0 Then Exit Sub

            ' The root node's text is the name FillSelectedFiles checks for, so clicking the root
            ' lists nothing.
            TreeView1.Nodes.Add(AutoBackupsFolder)

            For Each subfolder As String In lstSubfolders
                ' Empty subfolders are skipped; every added folder becomes a child of Nodes(0),
                ' the root added just above.
                If My.Computer.FileSystem.GetFiles(IO.Path.Combine(bp.AutobackupsFolder(cProject.ProjectPath), subfolder)).Count > 0 Then TreeView1.Nodes(0).Nodes.Add(subfolder)

            Next

            TreeView1.Nodes(0).Expand()
            cFormFont.SetFormFont(Me, cUIFont.UIFont)

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)

        End Try

    End Sub

    Private Sub FillSelectedFiles(ClickedNode As TreeNode)

        Dim strBackupSubfolder As String
        Dim strBackupPath As String
        Dim strFilter As String

        Try
            ' Set before clearing, because Clear itself can raise SelectedIndexChanged.
            Suppress = True

            ListView1.Items.Clear()

            strBackupSubfolder = ClickedNode.Text

            strFilter = txtFilter.Text

            'for now, can't get files between backups, so just ignore "both backups" node and don't fill
            If cText.StringsEqual(strBackupSubfolder, "autobackups") Then
                Suppress = False
                Exit Sub
            End If

            strBackupPath = IO.Path.Combine(New clsBackupProject().AutobackupsFolder(cProject.ProjectPath), strBackupSubfolder)

            'add files from the auto-backups
            AddLooseFiles(strBackupPath, strFilter)
            ' Loose files are added first and zipped entries after them, both into the same list.
            AddZippedFiles(strBackupPath, strFilter)

            ' Pending events, including selection changes caused by the refill, run here while
            ' Suppress is still True, so they are ignored.
            cDelay.DoEvents()

            Suppress = False

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub AddLooseFiles(BackupPath As String, strFilter As String)

        Dim SourceFilenames As New clsCollection(Of String)
        ' Only .rtf files are picked up as loose backups.
        Call cFile.FillFiles(BackupPath, "*.rtf", SourceFilenames)
        Dim strFileContents As String
        Dim strFileToAdd As String
        Dim objRTF As New RichTextBox
        Dim strRTFText As String

        For Each strFileToAdd In SourceFilenames

            ' A blank or whitespace-only filter lists every file without reading its contents.
            If strFilter.Trim.Length = 0 Then
                AddToList(strFileToAdd, BackupPath)

            Else
                strFileContents = cFile.ReadAsciiForcedF(strFileToAdd)

                'convert file contents from rtf to text
                Try
                    ' The hidden RichTextBox serves only to turn RTF into plain text for the
                    ' search. One instance is reused for every file and disposed after the loop.
                    objRTF.Rtf = strFileContents
                    strRTFText = objRTF.Text
                Catch ex As Exception
                    'if text conversion fails, just use rtf contents as stored in file
                    strRTFText = strFileContents
                End Try

                'if filter found in contents, add the file
                If strRTFText.IndexOf(strFilter, 0, StringComparison.CurrentCultureIgnoreCase) >= 0 Then AddToList(strFileToAdd, BackupPath)

            End If

        Next

        objRTF.Dispose()

    End Sub

    Private Sub AddZippedFiles(BackupPath As String, strFilter As String)

        ' DisplaySelectedItem rebuilds this same zip path from the folder part of an item's Tag,
        ' so the two names must match.
        Dim strZipFile As String = IO.Path.Combine(BackupPath, "SequentialSceneBackups.zip")
        Dim objFiles As clsCollection(Of String)
        Dim strZippedFile As String
        Dim objUnzipToString As clsUnzipToString
        Dim strFileContents As String
        Dim objRTF As RichTextBox
        Dim strRTFText As String

        'get the list of files in the zip file
        objFiles = (New clsList).ListFilesInZip(strZipFile)

        If strFilter.Trim.Length = 0 Then
            For Each strZippedFile In objFiles
                ' The leading "*" tags the path as pointing into the zip; AddToList keeps it in
                ' the Tag and DisplaySelectedItem strips it off.
                AddToList(strZippedFile, "*" & BackupPath)
            Next

            Exit Sub

        End If

        'if filter is specified, only add files that have the filter text in them
        objUnzipToString = New clsUnzipToString
        objRTF = New RichTextBox

        For Each strZippedFile In objFiles
            ' Each entry is fetched from the zip by file name only, without any folder part the
            ' listed name may carry.
            strFileContents = objUnzipToString.UnzipToString(strZipFile, cFile.FileOnly(strZippedFile))

            'convert file contents from rtf to text
            Try
                objRTF.Rtf = strFileContents
                strRTFText = objRTF.Text
            Catch ex As Exception
                'if text conversion fails, just use rtf contents as stored in file
                strRTFText = strFileContents
            End Try

            'if filter found in contents, file the zipped file
            If strRTFText.IndexOf(strFilter, 0, StringComparison.CurrentCultureIgnoreCase) >= 0 Then AddToList(strZippedFile, "*" & BackupPath)

        Next

        objRTF.Dispose()

    End Sub

    ''' <summary>
    ''' Splits a backup file name into scene and description columns. For "[ID-12] Scene5
    ''' Arrival.rtf", the text after "] " is "Scene5 Arrival.rtf". The scene is cut at the first
    ''' space, giving "Scene5". Removing it from the extension-less remainder leaves "Arrival". A
    ''' name not in this shape makes CInt or Left throw; the error is logged and the file is left
    ''' out of the list.
    ''' </summary>
    Private Sub AddToList(Filename As String, BackupPath As String)

        Dim lngID As Integer
        Dim strScene As String
        Dim strDescription As String
        Dim objListViewItem As ListViewItem

        Try
            Filename = cFile.FileOnly(Filename)

            lngID = CInt(Replace(cXML.ExtractBetweenTags(Filename, "[", "]"), "ID-", ""))
            strScene = Mid(Filename, InStr(Filename, "] ") + 2)
            strScene = Strings.Left(strScene, InStr(strScene, " ") - 1)
            ' The offset is taken from the full name but applied to the name without extension;
            ' both start alike, so the offset still lands after "] ".
            strDescription = Mid(cFile.FileWithoutExt(Filename), InStr(Filename, "] ") + 2).Trim
            strDescription = Replace(strDescription, strScene, "").Trim

            ' Columns are scene, description, then the bare file name.
            objListViewItem = ListView1.Items.Add(strScene)
            objListViewItem.SubItems.Add(strDescription)
            objListViewItem.SubItems.Add(Filename)
            objListViewItem.Tag = IO.Path.Combine(BackupPath, Filename) 'need something unique to look up thye file by

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub TreeView1_NodeClick(eventSender As Object, eventArgs As TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick

        ShowNode(eventArgs.Node)

    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

        Try
            ' Ignores selection changes made while FillSelectedFiles is rebuilding the list.
            If Suppress = True Then Exit Sub

            DisplaySelectedItem()

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub DisplaySelectedItem()

        Dim strFilename As String = ""
        Dim strContents As String = ""

        Try
            ' Works from the focused item rather than the selected items collection.
            If ListView1.FocusedItem Is Nothing Then Exit Sub

            strFilename = CStr(ListView1.FocusedItem.Tag)
            ' A leading "*" means the file is an entry in the folder's zip, not a file on disk.
            If strFilename.StartsWith("*") Then
                strFilename = strFilename.Substring(1)

                Try
                    Dim strZipFile As String = IO.Path.Combine(cFile.PathOnly(strFilename), "SequentialSceneBackups.zip")
                    strContents = (New clsUnzipToString).UnzipToString(strZipFile, cFile.FileOnly(strFilename))
                Catch ex As Exception
                    cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
                End Try

            Else
                Try
                    cFile.LoadTextFile(strFilename, strContents, False)
                Catch ex As Exception
                    cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
                End Try

            End If

            Try
                Try
                    ' Contents that are not valid RTF, such as an empty string left by a failed
                    ' read, fall back to plain text.
                    RichTextBox1.Rtf = strContents
                Catch ex As Exception
                    RichTextBox1.Text = strContents
                End Try

                'if you can't read it, let the user know by putting something in the text box
                If RichTextBox1.Text.Trim = "" Then
                    ' Also shown when reading or unzipping failed, since strContents then stays
                    ' empty.
                    RichTextBox1.Text = "This file is empty"
                End If

                RichTextBox1.ReadOnly = True  'use a text box, but make it readonly
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try

        Catch
            ' Any remaining error leaves the preview as it was, without logging.
            Exit Sub

        End Try

    End Sub

    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        cLang.TransMsgBox("Highlight text with the mouse and use Ctrl-C to copy. Then you can paste the text into any scene.")
    End Sub

    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged

    End Sub

    ''' <summary>
    ''' The filter takes effect only through this button or Clear Filter, because typing in the box
    ''' does nothing.
    ''' </summary>
    Private Sub cmdApplyFilter_Click(sender As Object, e As EventArgs) Handles cmdApplyFilter.Click

        If TreeView1.SelectedNode IsNot Nothing Then FillSelectedFiles(TreeView1.SelectedNode)

    End Sub

    Private Sub cmdClearFilter_Click(sender As Object, e As EventArgs) Handles cmdClearFilter.Click

        txtFilter.Text = ""

        ' With the filter emptied, the refill lists every file in the selected folder again.
        If TreeView1.SelectedNode IsNot Nothing Then FillSelectedFiles(TreeView1.SelectedNode)

    End Sub

    Private Sub TreeView1_CursorChanged(sender As Object, e As EventArgs) Handles TreeView1.CursorChanged

        Try
            ' Errors here are swallowed without logging.
            ShowNode(TreeView1.SelectedNode)
        Catch

        End Try

    End Sub

    Private Sub ShowNode(Node As TreeNode)

        Try
            ' Clearing first keeps the previous file's text from staying on screen while another
            ' folder is listed.
            RichTextBox1.Clear()
            FillSelectedFiles(Node)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

End Class
