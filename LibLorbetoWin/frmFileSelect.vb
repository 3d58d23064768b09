Imports LibLorbeto.Compat
Imports LibLorbetoWin.Globals

''' <summary>
''' Does the same job as clsFileSelect, but hosts designer-made dialogs on a form and returns a VB
''' Collection.
''' </summary>
Public Class frmFileSelect

    Dim SaveMode As Boolean 'Determines whether to display the save dialog or the open dialog
    Public Cancelled As Boolean 'Whether the dialog was canceled
    Public SelectedFilename As String 'Name of file selected
    Public SelectedPath As String 'Path to file selected
    Public SelectedDrive As String 'Drive to file selected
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
            PathPlusFilename = cFile.AddSlashIfMissing(SelectedPath) & SelectedFilename
        End Get
    End Property

    Public Sub GetMultiFiles(DefaultDirectory As String, Prompt As String, ByRef colFiles As Collection)
        'get multiple files
        Dim fName As String
        mvarDefaultPath = DefaultDirectory
        ' The caller's collection is replaced, not filled. The caller must read the reference
        ' back, and it stays empty on cancel.
        colFiles = New Collection

        SaveMode = False
        ' Multiselect is never turned off again, so later open dialogs on this form also allow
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
                ' Strings.Right and Strings.Left are qualified because, inside a Form, bare Right
                ' and Left refer to the control's position properties.
                If Strings.Right(mvarDefaultPath, 2) = "\\" Then
                    mvarDefaultPath = Strings.Left(mvarDefaultPath, Len(mvarDefaultPath) - 1)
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
                    ' Repeats until the user cancels or picks a name that passes the check.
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
            ' FileName is always overwritten, so the designer's starting text never shows.
            If DefaultFilename <> "" Then
                OpenFileDlg.FileName = cFile.FileOnly(DefaultFilename)
            Else
                OpenFileDlg.FileName = ""
            End If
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
                If Strings.Right(SelectedPath, 1) = cSubs.SepChar() Then
                    SelectedPath = Strings.Left(SelectedPath, Len(SelectedPath) - 1)
                End If
            End If
            If SaveMode Then OutputFile = SelectedFilename  'No need to get the path if we have the file...
            Cancelled = False
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            Cancelled = True
        End Try
    End Sub

    Private Sub DisplaySaveDialog()
        Try

            ' This runs after GetOutputFile has set FileName. Only a name taken from
            ' DefaultFilename is cut down to the file part.
            If DefaultFilename <> "" AndAlso SaveFileDlg.FileName = DefaultFilename Then SaveFileDlg.FileName = cFile.FileOnly(DefaultFilename)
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
                If Strings.Right(SelectedPath, 1) = cSubs.SepChar() Then
                    SelectedPath = Strings.Left(SelectedPath, Len(SelectedPath) - 1)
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
