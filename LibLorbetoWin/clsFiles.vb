Imports LibLorbeto
Imports LibLorbetoWin.Globals

Public Class clsFileSel




    ''' <summary>
    ''' Example: "Text", {"txt","csv"} gives "Text|*.txt;*.csv". An empty array gives "Text|", a
    ''' description with no pattern after it. Entries are used without a leading "*.".
    ''' </summary>
    Public Function BuildFilter(Description As String, Extensions() As String) As String
        BuildFilter = Description & "|"

        For i = 0 To Extensions.Length - 1
            BuildFilter &= "*." & Extensions(i)
            If i < Extensions.Length - 1 Then BuildFilter &= ";"
        Next
    End Function

    ''' <summary>
    ''' Uses the extension list itself as the description. Example: {"txt","csv"} gives
    ''' "(txt,csv)|*.txt;*.csv", and an empty array gives "()|".
    ''' </summary>
    Public Function BuildFilter(Extensions() As String) As String
        BuildFilter = "("

        For i = 0 To Extensions.Length - 1
            BuildFilter &= Extensions(i)
            If i < Extensions.Length - 1 Then BuildFilter &= ","
        Next

        BuildFilter &= ")|"

        For i = 0 To Extensions.Length - 1
            BuildFilter &= "*." & Extensions(i)
            If i < Extensions.Length - 1 Then BuildFilter &= ";"
        Next

    End Function

    ''' <summary>
    ''' Same pattern part as BuildFilter, without a description. Example: {"txt","csv"} gives
    ''' "*.txt;*.csv", and an empty array gives "".
    ''' </summary>
    Public Function BuildExtensionList(Extensions() As String) As String
        BuildExtensionList = ""
        For i = 0 To Extensions.Length - 1
            BuildExtensionList &= "*." & Extensions(i)
            If i < Extensions.Length - 1 Then BuildExtensionList &= ";"
        Next
    End Function

    Public Function GetPath(PathString As String, Optional BlankOnCancel As Boolean = False) As String
        GetPath = GetPath(PathString, "Select a folder", BlankOnCancel)

    End Function

    ''' <summary>
    ''' A folder chosen with OK is passed through cFile.AddSlashIfMissing. On cancel or on any
    ''' exception the result is "" if BlankOnCancel is set, otherwise the starting path.
    ''' </summary>
    Public Function GetPath(PathString As String, Prompt As String, BlankOnCancel As Boolean) As String
        ' Getting an existing path or creating a new path

        Try
            Dim fp As FolderBrowserDialog
            fp = New FolderBrowserDialog
            fp.ShowNewFolderButton = True

            ' This runs before the dialog, so an empty PathString is also what a cancel returns,
            ' unless BlankOnCancel is set.
            If PathString = "" Then PathString = modMy.MyComputer.FileSystem.SpecialDirectories.MyDocuments
            fp.SelectedPath = PathString
            fp.Description = Prompt
            If fp.ShowDialog = DialogResult.OK Then
                GetPath = cFile.AddSlashIfMissing(fp.SelectedPath)
            Else
                If BlankOnCancel Then
                    GetPath = ""
                Else
                    GetPath = PathString
                End If
            End If
        Catch ex As Exception
            If BlankOnCancel Then
                GetPath = ""
            Else
                GetPath = PathString
            End If
            ' The return value is already set above, so logging the error does not change what the
            ' caller gets.
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Function

    Public Function GetFile(DefaultPath As String) As String
        ' "*.*" already holds "*.*", so MakeFilter adds no "All files" entry here.
        GetFile = GetFile(DefaultPath, "", "Select your file", "*.*")
    End Function
    ''' <summary>
    ''' Ext is a mask with wildcards, such as "*.txt;*.csv". It is used as the pattern and also to
    ''' build the filter.
    ''' </summary>
    Public Function GetFile(DefaultPath As String, Ext As String) As String
        Dim Filter As String
        'gets a file

        Filter = MakeFilter("Allowed file types", Ext)
        GetFile = GetFile(DefaultPath, "", "Select your file", Ext, Filter)

    End Function
    Public Function GetFile(DefaultPath As String, DefaultFilename As String, WinTitle As String, FileMask As String) As String
        Dim Filter As String
        Filter = MakeFilter("Allowed file types", FileMask)
        GetFile = GetFile(DefaultPath, DefaultFilename, WinTitle, FileMask, Filter)
    End Function

    Public Function GetFileWithFilter(DefaultPath As String, DefaultFilename As String, WinTitle As String, FileMask As String, Filter As String) As String
        'does the same thing as GetFile but where you can specify a filter in a standard windows format
        GetFileWithFilter = GetFile(DefaultPath, DefaultFilename, WinTitle, FileMask, Filter)
    End Function

    ''' <summary>
    ''' Returns the folder, a separator and the file name, or "" if the dialog was cancelled or
    ''' failed.
    ''' </summary>
    Private Function GetFile(DefaultPath As String, DefaultFilename As String, WinTitle As String, FileMask As String, Filter As String) As String
        'gets a file and return the path and filename..
        'note, this returns a single file, not multiple files, see GetFiles if you want multiples

        Dim clsF As clsFileSelect   'Class to interact with API calls
        clsF = New clsFileSelect

        clsF.WindowTitle = WinTitle
        clsF.DefaultFilename = DefaultFilename
        If FileMask = "" Then FileMask = "*.*"

        ' A filter without "|" is only logged and is still handed to the dialog.
        If Filter <> "" And Filter.Contains("|") = False Then
            cLog.AddAction("Error in Getfile Invalid Filter format '" & Filter & "'")
        End If

        clsF.Filepattern = FileMask
        clsF.DefaultPath = DefaultPath
        ' Must come after Filepattern, because both setters overwrite the dialog filters. An empty
        ' Filter here also replaces what Filepattern set.
        clsF.Filter = Filter
        clsF.GetFilename()


        ' SelectedPath is kept without a trailing separator, so one is put back before the file
        ' name.
        If clsF.Cancelled = False Then
            GetFile = clsF.SelectedPath & cSubs.SepChar() & clsF.SelectedFilename
        Else
            GetFile = ""
        End If
        clsF = Nothing

    End Function

    Public Function AskForFilename(Prompt As String, DefaultPath As String, DefaultExtension As String) As String
        'get a filename from the user using a custom user form
        AskForFilename = AskForFilename(Prompt, "", DefaultPath, DefaultExtension)
    End Function

    Public Function AskForFilename(Prompt As String, DefaultFile As String, DefaultPath As String, DefaultExtension As String) As String
        'get a filename from the user using a custom user form
        AskForFilename = AskForFilename(Prompt, DefaultFile, DefaultPath, DefaultExtension, "")
    End Function

    ''' <summary>
    ''' Only cFile.FileOnly of DefaultFile reaches the dialog, and DefaultPath sets the starting
    ''' folder. Returns "" on cancel.
    ''' </summary>
    Public Function AskForFilename(Prompt As String, DefaultFile As String, DefaultPath As String, DefaultExtension As String, Filter As String) As String
        'get a filename (but not neccessarily for output) from the user using a custom user form
        Dim clsF As clsFileSelect   'Class to interact with API calls
        Dim ReturnString As String = ""
        Dim Cancelled As Boolean
        AskForFilename = ""

        clsF = New clsFileSelect
        If DefaultExtension = "" Then DefaultExtension = "*.*"
        clsF.Filepattern = DefaultExtension

        ' Example: "*.csv" gives "*.csv|*.csv", with the pattern used as its own description.
        If Filter = "" Then Filter = DefaultExtension & "|" & DefaultExtension
        clsF.DefaultPath = DefaultPath

        clsF.DefaultFilename = cFile.FileOnly(DefaultFile)
        clsF.WindowTitle = Prompt
        clsF.Filter = Filter
        clsF.GetFilename()
        If clsF.Cancelled = False Then
            ReturnString = clsF.SelectedPath & cSubs.SepChar() & clsF.SelectedFilename
        Else
            Cancelled = True
        End If
        clsF = Nothing
        If Cancelled = False Then
            AskForFilename = ReturnString
        End If


    End Function

    Public Function GetOutputFilename(Prompt As String, DefaultPath As String, DefaultFile As String, Filepattern As String) As String
        'get an output filename name for output, from the user using a custom user form
        GetOutputFilename = GetOutputFilename(Prompt, DefaultPath, DefaultFile, Filepattern, "", False)
    End Function

    Public Function GetOutputFilename(Prompt As String, DefaultPath As String, DefaultFile As String, Filepattern As String, ForbidExisting As Boolean) As String
        'get an output filename name for output, from the user using a custom user form
        GetOutputFilename = GetOutputFilename(Prompt, DefaultPath, DefaultFile, Filepattern, "", ForbidExisting)
    End Function

    ''' <summary>
    ''' Every exception is swallowed, so "" means either a cancel or a failure.
    ''' </summary>
    Public Function GetOutputFilename(Prompt As String, DefaultPath As String, DefaultFile As String, Filepattern As String, Filter As String, ForbidExisting As Boolean) As String
        'get an output filename name for output, from the user using a custom user form, but where you can define the file filter and the user can enter a default filter...
        Dim ReturnString As String = ""

        Try

            Dim clsF As clsFileSelect   'Class to interact with API calls

            clsF = New clsFileSelect
            If Filepattern = "" Then Filepattern = "*.*"
            ' The upper-cased pattern is replaced at once by Filter below. The lower-case check on
            ' the extension further down uses the pattern as passed in.
            clsF.Filepattern = UCase(Filepattern)
            clsF.DefaultPath = DefaultPath
            clsF.ForbidExisting = ForbidExisting
            ' Built from the original pattern, not the upper-cased one.
            If Filter = "" Then Filter = Filepattern & "|" & Filepattern
            clsF.Filter = Filter
            clsF.GetOutputFile(Prompt, DefaultFile)
            If clsF.Cancelled = False Then
                ' OutputFile holds only the file name, and SelectedPath holds the folder.
                ReturnString = IO.Path.Combine(cFile.AddSlashIfMissing(clsF.SelectedPath), clsF.OutputFile)
                'if they selected an explicit extension add it in
                If cFile.ExtOnly(Filepattern) <> "*" Then
                    ' An extension is added only when the file name has no dot at all and the
                    ' pattern's extension is not "*".
                    If InStr(1, clsF.OutputFile, ".") = 0 Then
                        ReturnString &= "." & cFile.ExtOnly(Filepattern)
                    End If
                End If
            End If
            clsF = Nothing

        Catch ex As Exception

        End Try

        Return ReturnString
    End Function

    ''' <summary>
    ''' Returns an empty collection on cancel. The helper replaces the collection it is given, so
    ''' the names are copied out of it.
    ''' </summary>
    Public Function GetFiles(DefaultPath As String, Prompt As String, FileMask As String) As clsCollection(Of String)
        'let a user select a group of files, return them in a collection

        GetFiles = New clsCollection(Of String)

        If FileMask = "" Then FileMask = "*.*"

        Dim MyFiles As New clsCollection(Of String)
        Dim clsF As clsFileSelect   'Class to interact with API calls
        clsF = New clsFileSelect
        If FileMask <> "" Then clsF.Filepattern = FileMask
        ' Example: "*.log" gives "*.log files (*.log)|*.log|All files|*.*".
        clsF.Filter = MakeFilter(FileMask & " files", FileMask)

        clsF.GetMultiFiles(DefaultPath, Prompt, MyFiles)
        For Each s As String In MyFiles
            GetFiles.Add(s)
        Next
        clsF = Nothing

    End Function

    ''' <summary>
    ''' Example: "Docs", "*.TXT;*.Csv" gives "Docs (*.txt;*.csv)|*.txt;*.csv|All files|*.*". The
    ''' "All files" entry is left out when "*.*" appears anywhere, the description included.
    ''' </summary>
    Public Function MakeFilter(Description As String, Extensions As String) As String
        'make a filter from an extensions string
        MakeFilter = Description & " (" & Extensions.ToLower & ")|"

        Dim exts() As String = Split(Extensions.ToLower, ";")

        For Each _e In exts
            MakeFilter &= _e & ";"
        Next

        ' The loop always leaves one trailing ";", and this removes it. An input that ends in ";"
        ' therefore keeps one ";".
        If MakeFilter.EndsWith(";") Then MakeFilter = MakeFilter.Substring(0, MakeFilter.Length - 1)

        If Not MakeFilter.Contains("*.*") Then MakeFilter &= "|All files|*.*"

    End Function

End Class


''' <summary>
''' Wraps one open dialog and one save dialog, which are reused across calls. Results stay in the
''' public fields until the next call. Cancelled is set on a cancel and also on an error.
''' </summary>
Public Class clsFileSelect

    Dim OpenFileDlg As New OpenFileDialog 'Class to interact with API calls
    Dim SaveFileDlg As New SaveFileDialog 'Class to interact with API calls
    Dim SaveMode As Boolean 'Determines whether to display the save dialog or the open dialog
    Public Cancelled As Boolean 'Whether the dialog was canceled
    Public SelectedFilename As String 'Name of file selected
    Public SelectedPath As String 'Path to file selected
    Public SelectedDrive As String 'Drive to file selected
    ''' <summary>
    ''' File name only, with no folder. Combine it with SelectedPath.
    ''' </summary>
    Public OutputFile As String 'Filename to return to caller for output file
    Private mvarDefaultPath As String 'Path to open file dialog at
    Public DefaultFilename As String 'Filename to open dialog at
    Private mvarWindowTitle As String 'Title of dialog box
    Private mvarForbidExisting As Boolean 'Set if we don't want users saving over existing files

    Public Property ForbidExisting As Boolean
        Get
            ForbidExisting = mvarForbidExisting
        End Get
        Set(value As Boolean)
            mvarForbidExisting = value
        End Set
    End Property

    Public Property WindowTitle As String
        Get
            WindowTitle = mvarWindowTitle
        End Get
        Set(value As String)
            mvarWindowTitle = value
        End Set
    End Property

    Public ReadOnly Property PathPlusFilename() As String
        Get
            ' Paths are stored without a trailing separator, so one is put back here.
            PathPlusFilename = cFile.AddSlashIfMissing(SelectedPath) & SelectedFilename
        End Get
    End Property

    Public Sub GetMultiFiles(DefaultDirectory As String, Prompt As String, ByRef colFiles As clsCollection(Of String))
        'get multiple files
        Dim fName As String
        mvarDefaultPath = DefaultDirectory
        ' The caller's collection is replaced, not filled. The caller must read the reference
        ' back, and it stays empty on cancel.
        colFiles = New clsCollection(Of String)

        SaveMode = False
        ' Multiselect is never turned off again, so later open dialogs on this instance also allow
        ' several files.
        OpenFileDlg.Multiselect = True
        OpenFileDlg.InitialDirectory = mvarDefaultPath
        WindowTitle = Prompt
        DisplayOpenDialog()
        If Not Cancelled Then
            For Each fName In OpenFileDlg.FileNames
                colFiles.Add(fName)
            Next
        End If

    End Sub

    Public WriteOnly Property DefaultPath As String
        'Set path with error trap to handle issue on network drives
        Set(value As String)
            mvarDefaultPath = value
            'Handle error on network drives
            If Len(mvarDefaultPath) > 2 Then
                ' Example: "D:\Work\\" becomes "D:\Work\". Strings of two characters or fewer,
                ' such as "\\", are left as they are.
                If Right(mvarDefaultPath, 2) = "\\" Then
                    mvarDefaultPath = Left(mvarDefaultPath, Len(mvarDefaultPath) - 1)
                End If
            End If
        End Set
    End Property

    Public WriteOnly Property Filepattern As String
        'Set filepattern to display in save file dialog
        Set(value As String)
            ' Any filter set before this is overwritten. FilterIndex is reset so that the first
            ' entry is the one shown.
            OpenFileDlg.Filter = value & " | " & value
            SaveFileDlg.Filter = value & " | " & value
            OpenFileDlg.FilterIndex = 1
            SaveFileDlg.FilterIndex = 1
        End Set
    End Property

    Public WriteOnly Property Filter As String
        'allows users to set a file filter for windows dialog, eg "Word files|*.docx"
        Set(value As String)
            OpenFileDlg.Filter = value
            SaveFileDlg.Filter = value
            OpenFileDlg.FilterIndex = 1
            SaveFileDlg.FilterIndex = 1
        End Set
    End Property

    Public WriteOnly Property DefaultExt As String
        'default file extension, eg for append fs
        Set(value As String)
            OpenFileDlg.DefaultExt = value
            SaveFileDlg.DefaultExt = value
        End Set
    End Property

    Public Sub GetOutputFile(Title As String, DefaultFile As String)
        ' Opens the SaveAs dialog box so user can define path and file
        ' name to save under.
        '
        ' ** Remember to set filepattern in the client object before
        ' ** calling this function.
        '
        SaveMode = True
        If DefaultFile <> "" Then
            SaveFileDlg.FileName = DefaultFile
        Else
            SaveFileDlg.FileName = DefaultFilename
        End If
        WindowTitle = Title
        ' With ForbidExisting the dialog's own overwrite question is turned off, and the check
        ' below re-opens the dialog instead.
        If ForbidExisting Then 'This depends on the application's needs
            SaveFileDlg.OverwritePrompt = False
        Else
            SaveFileDlg.OverwritePrompt = True
        End If

        SaveFileDlg.CheckPathExists = True
        DisplaySaveDialog()
        If Not Cancelled Then
            If ForbidExisting Then
                If cFile.FileExists(PathPlusFilename) Then
                    MsgBox("You cannot overwrite an existing file. Please try again.")
                    ' Repeats until the user cancels or picks a name that passes the check. Each
                    ' rejection adds one more call to the stack.
                    GetOutputFile(Title, DefaultFile)
                End If
            End If
        End If
    End Sub

    Public Sub GetFilename()
        ' Opens the Open dialog so the user can select a filename to open
        ' Be sure to set the default path before calling this function
        SaveMode = False
        DisplayOpenDialog()

    End Sub

    Private Sub DisplayOpenDialog()
        Try
            If DefaultFilename <> "" Then
                OpenFileDlg.FileName = cFile.FileOnly(DefaultFilename)
            Else
                OpenFileDlg.FileName = ""
            End If
            ' Puts the process's current directory back after the dialog closes.
            OpenFileDlg.RestoreDirectory = True
            OpenFileDlg.InitialDirectory = mvarDefaultPath
            OpenFileDlg.Title = WindowTitle
            ' Only Cancel counts as cancelled. Any other result is read as a selection.
            If OpenFileDlg.ShowDialog() = DialogResult.Cancel Then
                Cancelled = True
                Exit Sub
            End If
            SelectedFilename = cFile.FileExPath(OpenFileDlg.FileName)
            SelectedPath = cFile.PathOnly(OpenFileDlg.FileName)
            If Len(SelectedPath) > 1 Then
                ' Example: "C:\Data\" becomes "C:\Data". A single separator is kept.
                If Right(SelectedPath, 1) = cSubs.SepChar() Then
                    SelectedPath = Left(SelectedPath, Len(SelectedPath) - 1)
                End If
            End If
            If SaveMode Then OutputFile = SelectedFilename  'No need to get the path if we have the file...
            ' Reset here, so a cancel earlier on this instance does not stick.
            Cancelled = False
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            Cancelled = True
        End Try
    End Sub

    Private Sub DisplaySaveDialog()
        Try

            ' This runs after GetOutputFile has set FileName, so a non-empty DefaultFilename
            ' replaces the DefaultFile argument.
            If DefaultFilename <> "" Then SaveFileDlg.FileName = cFile.FileOnly(DefaultFilename)
            SaveFileDlg.InitialDirectory = mvarDefaultPath
            SaveFileDlg.Title = WindowTitle
            If SaveFileDlg.ShowDialog() = DialogResult.Cancel Then
                Cancelled = True
                Exit Sub
            End If
            SelectedFilename = cFile.FileExPath(SaveFileDlg.FileName)
            SelectedPath = cFile.PathOnly(SaveFileDlg.FileName)

            ' Removes a wildcard extension that the user left in the box. Example: "report.*"
            ' becomes "report".
            SelectedFilename = Replace(SelectedFilename, ".*", "")
            If Len(SelectedPath) > 1 Then
                If Right(SelectedPath, 1) = cSubs.SepChar() Then
                    SelectedPath = Left(SelectedPath, Len(SelectedPath) - 1)
                End If
            End If
            OutputFile = SelectedFilename  'No need to get the path if we have the file...
            Cancelled = False
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            Cancelled = True
        End Try
    End Sub


End Class
