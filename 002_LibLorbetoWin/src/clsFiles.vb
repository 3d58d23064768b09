' Wraps the Windows Forms open and save dialogs, gathers file details and locates a settings
' folder. clsFileSelect shows a dialog, then leaves the outcome in its public fields: Cancelled,
' SelectedFilename, SelectedPath and OutputFile. Callers set DefaultPath, Filter or DefaultExt and
' DefaultFilename before calling GetFilename, GetMultiFiles or GetOutputFile, then read those
' fields. clsFileType reads a file's dates and size, and optionally its bytes, through
' ReadFileDetails and then LoadContent. clsFindSettingsFolder tries a fixed sequence of candidate
' folders and returns the first one that matches.
Imports LibLorbeto
Imports LibLorbeto.Base
Imports System.Drawing.Printing
Imports System.IO
Imports LibLorbetoWin.Globals

Public Class clsFileSelect
    ''' <summary>
    ''' Both dialogs live for the lifetime of the instance, so settings such as Multiselect, Filter
    ''' and FileName carry over from one call to the next.
    ''' </summary>
    Private OpenFileDlg As New System.Windows.Forms.OpenFileDialog()       'common dialog control
    Private SaveFileDlg As New System.Windows.Forms.SaveFileDialog()       'common dialog control
    ''' <summary>
    ''' Set by each public entry point before a dialog is shown, so that DisplayOpenDialog knows
    ''' whether to copy the result into OutputFile.
    ''' </summary>
    Private SaveMode As Boolean
    ''' <summary>
    ''' Written by both Display routines on every path: True on Cancel or on any exception, and
    ''' False on success.
    ''' </summary>
    Public Cancelled As Boolean
    Public SelectedFilename As String
    Public SelectedPath As String
    Public SelectedDrive As String
    Public OutputFile As String
    Private mvarDefaultPath As String
    Public DefaultFilename As String
    Private mvarWindowTitle As String

    Private mvarForbidExisting As Boolean
    Private cFile As New clsFile

    Public Property ForbidExisting() As Boolean
        Get
            ForbidExisting = mvarForbidExisting
        End Get
        Set(ByVal Value As Boolean)
            mvarForbidExisting = Value
        End Set
    End Property

    Public Property WindowTitle() As String
        Get
            WindowTitle = mvarWindowTitle
        End Get
        Set(ByVal Value As String)
            mvarWindowTitle = Value
        End Set
    End Property
    'WindowTitle property
    '
    Public ReadOnly Property PathPlusFilename() As String
        Get
            ' Joins folder and file name; the Display routines strip the trailing separator from
            ' SelectedPath, so AddSlashIfMissing restores one here.
            PathPlusFilename = cFile.AddSlashIfMissing(SelectedPath) & SelectedFilename
        End Get
    End Property

    Public Sub GetMultiFiles(ByVal DefaultDirectory As String, ByVal Prompt As String, _
     ByRef colFiles As clsCollection(Of String))
        Dim sFile As String

        mvarDefaultPath = DefaultDirectory
        ' The caller's collection is always replaced, so after a cancel it comes back empty rather
        ' than holding earlier entries.
        colFiles = New clsCollection(Of String)
        'Initialize the variables
        SaveMode = False
        ' Multiselect stays True on the shared dialog, so any later GetFilename call also allows
        ' several files.
        OpenFileDlg.Multiselect = True
        OpenFileDlg.InitialDirectory = mvarDefaultPath
        WindowTitle = Prompt
        'Call the dialog display function
        DisplayOpenDialog()
        'If the user did not cancel then output the results
        If Cancelled = False Then
            For Each sFile In OpenFileDlg.FileNames
                colFiles.Add(sFile)
            Next
        End If
    End Sub

    Public WriteOnly Property DefaultPath() As String
        Set(ByVal Value As String)
            mvarDefaultPath = Value
            ' A path ending in two backslashes loses one of them, for example "C:\Data\\" becomes
            ' "C:\Data\". Paths of two characters or fewer are left unchanged.
            If Len(mvarDefaultPath) > 2 Then
                If Microsoft.VisualBasic.Right$(mvarDefaultPath, 2) = "\\" Then
                    mvarDefaultPath = Microsoft.VisualBasic.Left$(mvarDefaultPath, Len(mvarDefaultPath) - 1)
                End If
            End If
        End Set
    End Property
    'Default Path

    'Description
    Public WriteOnly Property Filepattern() As String
        Set(ByVal Value As String)
            ' The same text serves as both the description and the pattern. For example, "*.txt"
            ' produces the filter "*.txt | *.txt", with that entry preselected.
            OpenFileDlg.Filter = Value & " | " & Value
            SaveFileDlg.Filter = Value & " | " & Value
            OpenFileDlg.FilterIndex = 1
            SaveFileDlg.FilterIndex = 1
        End Set
    End Property
    'Description

    Public WriteOnly Property Filter() As String
        Set(ByVal Value As String)
            ' Takes a full "description|pattern" filter string as it stands, and always selects
            ' the first entry.
            OpenFileDlg.Filter = Value
            SaveFileDlg.Filter = Value
            OpenFileDlg.FilterIndex = 1
            SaveFileDlg.FilterIndex = 1
        End Set
    End Property
    'Filter


    Public WriteOnly Property DefaultExt() As String
        Set(ByVal Value As String)
            OpenFileDlg.DefaultExt = Value
            SaveFileDlg.DefaultExt = Value
        End Set
    End Property
    'DefaultExt

    Public Sub GetOutputFile(ByVal Title As String, ByVal DefaultFile As String)
        'Initialize the variables
        SaveMode = True
        ' When DefaultFilename is set, DisplaySaveDialog later overwrites this value with the file
        ' part of DefaultFilename, so it takes priority over the DefaultFile argument.
        If DefaultFile <> "" Then
            SaveFileDlg.FileName = DefaultFile
        Else
            SaveFileDlg.FileName = DefaultFilename
        End If

        WindowTitle = Title
        'Set the appropriate flags
        If ForbidExisting = True Then
            ' When ForbidExisting is set, the dialog's own overwrite prompt is turned off, and the
            ' check after the dialog handles existing files instead.
            SaveFileDlg.OverwritePrompt = False
        Else
            SaveFileDlg.OverwritePrompt = True
        End If
        'Check Path exists
        SaveFileDlg.CheckPathExists = True
        'Call the dialog display GetOutputFile function
        DisplaySaveDialog()
        'If the user did not cancel then output the results
        'If the user was prevented from overwriting an existing file, then make them do it all again
        If Cancelled = False Then
            If ForbidExisting Then
                ' If the chosen file already exists, the user is warned and the whole routine runs
                ' again recursively. This repeats until a new name is chosen or the user cancels,
                ' and Cancelled reflects the final round.
                If cFile.FileExists(PathPlusFilename) Then
                    MsgBox("You cannot overwrite an existing file. Please try again.")
                    GetOutputFile(Title, DefaultFile)
                End If
            End If
        End If
    End Sub

    'GetOutputFile function

    Public Sub GetFilename()
        'Initialize the variables
        SaveMode = False
        'Call the dialog display function
        DisplayOpenDialog()
    End Sub

    'GetFilename function

    'DisplayOpenDialog procedure
    Private Sub DisplayOpenDialog()
        Try
            If DefaultFilename <> "" Then
                ' Only the file part of DefaultFilename is preselected; the starting folder comes
                ' from mvarDefaultPath.
                OpenFileDlg.FileName = cFile.FileOnly(DefaultFilename)
            Else
                OpenFileDlg.FileName = ""
            End If
            'Indicate that the restore folder option is on
            OpenFileDlg.RestoreDirectory = True
            'Set the defaults
            OpenFileDlg.InitialDirectory = mvarDefaultPath
            OpenFileDlg.Title = WindowTitle
            'Show and wait for cancel
            If OpenFileDlg.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Cancelled = True
            Else
                'Output the results
                SelectedFilename = cFile.FileExPath(OpenFileDlg.FileName)
                SelectedPath = cFile.PathOnly(OpenFileDlg.FileName)
                ' The trailing SepChar is trimmed only when the path is longer than one character,
                ' so a one-character path stays intact.
                If Len(SelectedPath) > 1 Then
                    If Right$(SelectedPath, 1) = SepChar Then
                        SelectedPath = Left$(SelectedPath, Len(SelectedPath) - 1) 'Trim trailing slash
                    End If
                End If
                ' Open mode leaves OutputFile untouched.
                If SaveMode Then OutputFile = SelectedFilename
                Cancelled = False
            End If
        Catch ex As Exception
            ' Exceptions are logged and treated as a cancel, so callers only need to check
            ' Cancelled.
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Cancelled = True
        End Try
    End Sub
    'DisplayOpenDialog procedure

    'DisplaySaveDialog procedure
    Private Sub DisplaySaveDialog()
        'Set the Default Ext
        Try
            If DefaultFilename <> "" Then
                SaveFileDlg.FileName = cFile.FileOnly(DefaultFilename)
            End If
            SaveFileDlg.InitialDirectory = mvarDefaultPath
            SaveFileDlg.Title = WindowTitle
            'Show and wait for cancel
            If SaveFileDlg.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Cancelled = True
            Else
                'Output the results
                SelectedFilename = cFile.FileExPath(SaveFileDlg.FileName)
                SelectedPath = cFile.PathOnly(SaveFileDlg.FileName)
                ' Removes any literal ".*" text from the chosen name, such as a wildcard extension
                ' carried over from the filter.
                SelectedFilename = Replace(SelectedFilename, ".*", "")
                If Len(SelectedPath) > 1 Then
                    If Right$(SelectedPath, 1) = SepChar Then
                        SelectedPath = Left$(SelectedPath, Len(SelectedPath) - 1) 'Trim trailing slash
                    End If
                End If
                ' In save mode OutputFile is always set to the bare file name, without its folder.
                OutputFile = SelectedFilename
                Cancelled = False
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Cancelled = True
        End Try

    End Sub


End Class


Public Class clsFileType
    Private mvarFilenameOnly As String = ""
    Private mvarFileWithPath As String = ""
    Private mvarPathOnly As String = ""
    Private mvarCreateDate As Date 'local copy
    Private mvarModDate As Date 'local copy
    Private mvarSize As Long
    Private mvarMBSize As Double 'local copy
    Private mvarContent() As Byte

    Public Sub New()
        'Blank file info
    End Sub

    Public Sub New(ByVal sFilename As String)
        ' If the details cannot be read, Finalize is called and the fields stay at their blank
        ' defaults.
        If ReadFileDetails(sFilename) = False Then
            Finalize()
        End If
    End Sub

    Public Sub New(ByVal sFilename As String, ByVal ReadContent As Boolean)
        ' When ReadContent is False, nothing is read at all, and the object is the same as one
        ' built with the blank constructor.
        If ReadContent Then
            If ReadFileDetails(sFilename) Then
                If LoadContent() Then

                Else
                    Finalize()
                End If
            Else
                Finalize()
            End If
        End If
    End Sub

    Public ReadOnly Property strFilenameOnly() As String
        Get
            strFilenameOnly = mvarFilenameOnly
        End Get
    End Property
    Public ReadOnly Property strPathOnly() As String
        Get
            strPathOnly = mvarPathOnly
        End Get
    End Property
    Public ReadOnly Property strFileWithPath() As String
        Get
            strFileWithPath = mvarFileWithPath
        End Get
    End Property
    'FileName property


    Public ReadOnly Property dFileCreateDate() As Date
        Get
            dFileCreateDate = mvarCreateDate
        End Get
    End Property
    'FileCreateDate property

    Public ReadOnly Property dFileModDate() As Date
        Get
            dFileModDate = mvarModDate
        End Get
    End Property
    'FileModDate property

    Public ReadOnly Property lFileSize() As Long
        Get
            lFileSize = mvarSize
        End Get
    End Property
    'FileSize property

    Public ReadOnly Property MBSize() As Double
        Get
            MBSize = mvarMBSize
        End Get
    End Property
    'MBSize property
    Public Function ReadFileDetails(ByVal Filename As String) As Boolean
        Dim dFile As FileInfo
        ' Any exception returns False, and fields already assigned before the failure keep their
        ' new values.
        ReadFileDetails = True
        Try
            dFile = My.Computer.FileSystem.GetFileInfo(Filename)
            mvarCreateDate = dFile.CreationTime
            mvarSize = dFile.Length
            ' Divides by 1,024,000. For example, a length of 2,048,000 bytes gives 2.0.
            mvarMBSize = dFile.Length / 1024000
            mvarFilenameOnly = System.IO.Path.GetFileName(Filename)
            mvarFileWithPath = Filename
            mvarPathOnly = System.IO.Path.GetDirectoryName(Filename)
            mvarModDate = File.GetLastWriteTime(Filename)
        Catch ex As Exception
            ReadFileDetails = False
        End Try
    End Function

    ''' <summary>
    ''' mvarMBSize is not updated here, so MBSize keeps whatever value it held before.
    ''' </summary>
    Public Sub SetFileDetails(ByVal CreateDate As Date, ByVal Moddate As Date, ByVal FileWithPath As String, ByVal Size As Long)
        'As an alternative to reading the file details from textfile - use this method to set the values directly
        mvarCreateDate = CreateDate
        mvarModDate = Moddate
        mvarSize = Size
        mvarFilenameOnly = System.IO.Path.GetFileName(FileWithPath)
        mvarFileWithPath = FileWithPath
        mvarPathOnly = System.IO.Path.GetDirectoryName(FileWithPath)
    End Sub

    Public Function ReadFileDetailsPlusContent(ByVal Filename As String) As Boolean
        ' Returns True only when both the details and the bytes were read.
        ReadFileDetailsPlusContent = False
        Try
            If ReadFileDetails(Filename) Then
                If LoadContent() Then
                    ReadFileDetailsPlusContent = True
                End If
            End If
        Catch ex As Exception
        End Try

    End Function

    Public Function LoadContent() As Boolean
        LoadContent = False
        Try
            ' Requires a file name set earlier by ReadFileDetails or SetFileDetails. Otherwise it
            ' returns False and loads nothing.
            If strFilenameOnly <> "" Then
                ' Reads the whole file into memory in a single step.
                mvarContent = System.IO.File.ReadAllBytes(strFileWithPath)
                LoadContent = True
            End If
        Catch ex As Exception
        End Try
    End Function

    ReadOnly Property strContent() As Byte()
        Get
            ' Returns the stored array itself, which is Nothing until LoadContent has succeeded.
            strContent = mvarContent
        End Get
    End Property

End Class


Public Class clsFindSettingsFolder
    Dim cFile As New clsFile

    ''' <summary>
    ''' Checks candidate locations in a fixed order and stops at the first hit. Each step has its
    ''' own Try, so a failure moves on to the next candidate.
    ''' </summary>
    Public Function FindSettingsFolder(SettingsFilename As String, Optional PreferMyDocs As Boolean = False) As String
        ' Any folder part of the argument is dropped, so only the bare file name is searched for
        ' in each candidate folder.
        SettingsFilename = System.IO.Path.GetFileName(SettingsFilename)
        FindSettingsFolder = ""
        ' The first candidate is a basepath.ini file in the current directory, whose text is taken
        ' as the folder path.
        Dim BasePathFilename As String = Path.Combine(CurDir, "basepath.ini")
        Dim sFilename As String
        Try
            If My.Computer.FileSystem.FileExists(BasePathFilename) Then
                ' Line breaks are removed and surrounding spaces trimmed. The result is kept only
                ' when that folder exists.
                FindSettingsFolder = My.Computer.FileSystem.ReadAllText(BasePathFilename).Replace(vbCr, "").Replace(vbLf, "").Trim
                If FindSettingsFolder <> "" Then
                    If My.Computer.FileSystem.DirectoryExists(FindSettingsFolder) = False Then
                        FindSettingsFolder = ""
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        Try
            If FindSettingsFolder = "" Then
                ' The second candidate is the settings file in the current directory.
                sFilename = Path.Combine(CurDir, SettingsFilename)
                If cFile.FileExists(sFilename) Then
                    FindSettingsFolder = Path.GetDirectoryName(sFilename)
                End If
            End If
        Catch ex As Exception

        End Try
        Try
            If FindSettingsFolder = "" Then
                ' The third candidate is the settings file in App.App.Path.
                sFilename = Path.Combine(App.App.Path, SettingsFilename)
                If cFile.FileExists(sFilename) Then
                    FindSettingsFolder = Path.GetDirectoryName(sFilename)
                End If
            End If
        Catch ex As Exception

        End Try
        Try
            If FindSettingsFolder = "" Then
                ' The fourth candidate is the settings file in the folder from GetLocalAppFolder.
                sFilename = Path.Combine(GetLocalAppFolder(), SettingsFilename)
                If cFile.FileExists(sFilename) Then
                    FindSettingsFolder = Path.GetDirectoryName(sFilename)
                End If
            End If
        Catch ex As Exception

        End Try
        Try
            If FindSettingsFolder = "" Then
                If cFile.FolderExists(My.Computer.FileSystem.SpecialDirectories.MyDocuments) Then
                    ' The fifth candidate is the settings file in a folder named App.App.ExeRoot
                    ' under My Documents.
                    sFilename = Path.Combine(Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, App.App.ExeRoot), SettingsFilename)
                    If cFile.FileExists(sFilename) Then
                        FindSettingsFolder = Path.GetDirectoryName(sFilename)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        'Still BLANK - default = Settings file in local app data
        Try
            If FindSettingsFolder = "" Then
                ' When nothing matched, the default is the local app folder. With PreferMyDocs it
                ' becomes the My Documents\ExeRoot folder instead, which is created if missing.
                FindSettingsFolder = GetLocalAppFolder()
                If PreferMyDocs Then
                    If cFile.FolderExists(My.Computer.FileSystem.SpecialDirectories.MyDocuments) Then
                        FindSettingsFolder = Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, App.App.ExeRoot)
                        Try
                            cFile.MkMissingDir(FindSettingsFolder)
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Function

    Private Function GetLocalAppFolder() As String
        GetLocalAppFolder = ""
        Try
            GetLocalAppFolder = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
            ' Blanks the last path segment and rejoins the parts, which drops the final folder but
            ' keeps a trailing separator. For example, "a\b\c" becomes "a\b\".
            Dim sParts() As String = Split(GetLocalAppFolder, Path.DirectorySeparatorChar)
            sParts(sParts.Length - 1) = ""
            GetLocalAppFolder = Join(sParts, Path.DirectorySeparatorChar)
        Catch ex As Exception

        End Try
    End Function

End Class
