Option Strict Off
Option Explicit On

Imports System.Text 'For string builder
Imports System.Reflection
Imports LibLorbeto.SJFile
Imports LibLorbeto.Compat
Imports System.IO
Imports LibLorbetoWin.Globals.modGlobals

''' <summary>
''' Helper form that only hosts the open and save dialogs; results come back in the public fields,
''' and Cancelled should be checked before reading them.
''' </summary>
Public Class frmFileSelect
	
	Private SaveMode As Boolean 'T=Save,F=Open
	Public Cancelled As Boolean
	Public SelectedFilename As String 'Our select filename, without path
	Public SelectedPath As String 'Our selected path, without filename (no trailing slash)
	Public SelectedDrive As String
	Public OutputFile As String 'What file are we saving to?
	Private mvarDefaultPath As String 'Our default path
	Public DefaultFilename As String
	Private mvarWindowTitle As String
	Private mvarForbidExisting As Boolean 'If set, selecting an existing file is forbidden?
	
	Private cFile As clsFile
	
	Public Sub New()
        cFile = New clsFile()
        InitializeComponent()
    End Sub

    '*****************************************************************************
    '* Purpose: Allows you to get a list of multiple files. Note the convention
    '*           'get' since we're actually returning an array of strings (paths/fns)
    '* NOTE:   This can actually be used for single files if easier
    '*****************************************************************************
    Public Sub GetMultiFiles(ByVal DefaultDirectory As String, ByVal Prompt As String, ByRef colFiles As Collection)
        Dim strFilename As String

        mvarDefaultPath = DefaultDirectory

        ' A new Collection replaces the caller's, so on cancel or error the caller gets an empty
        ' one rather than old entries.
        colFiles = New Collection
        SaveMode = False

        ' Multiselect is not reset afterwards, so later open dialogs on this same instance also
        ' allow several files.
        OpenFileDlg.Multiselect = True
        OpenFileDlg.InitialDirectory = mvarDefaultPath
        WindowTitle = Prompt

        DisplayOpenDialog()

        If Cancelled = False Then

            For Each strFilename In OpenFileDlg.FileNames
                colFiles.Add(strFilename)
            Next

        End If

    End Sub

    '*****************************************************************************
    '* Purpose: Property setter. We push this to our select dialog for filename look-up
    '* Last revision: 23/3/04
    '*****************************************************************************
    Public WriteOnly Property DefaultPath As String
		Set(ByVal Value As String)
            mvarDefaultPath = Value
            ' Drops one character of a doubled trailing backslash, e.g. "C:\Data\\" becomes
            ' "C:\Data\". GetMultiFiles sets the path directly and skips this.
            If (CompatStd.Len(mvarDefaultPath) > 2 AndAlso Strings.Right(mvarDefaultPath, 2) = "\\") Then
                mvarDefaultPath = Strings.Left(mvarDefaultPath, CompatStd.Len(mvarDefaultPath) - 1)
            End If
        End Set
	End Property

    Public WriteOnly Property Filepattern As String
		Set(ByVal Value As String)
            ' The same text is both the visible description and the pattern, e.g. "*.txt" gives
            ' "*.txt | *.txt". FilterIndex is 1-based, so 1 picks that entry.
            OpenFileDlg.Filter = Value & " | " & Value
            SaveFileDlg.Filter = Value & " | " & Value
            OpenFileDlg.FilterIndex = 1
            SaveFileDlg.FilterIndex = 1
        End Set
    End Property
    ''' <summary>
    ''' Let Us set all the valid filetypes available for selection
    ''' </summary>
    ''' <value>Eg: Txt files (*.txt)|*.txt|All files (*.*)|*.*</value>
    ''' <remarks></remarks>
    Public WriteOnly Property Filter() As String
        Set(ByVal Value As String)
            OpenFileDlg.Filter = Value
            SaveFileDlg.Filter = Value
            OpenFileDlg.FilterIndex = 1
            SaveFileDlg.FilterIndex = 1
        End Set
    End Property

    Public WriteOnly Property DefaultExt() As String
        Set(ByVal Value As String)
            OpenFileDlg.DefaultExt = Value
            SaveFileDlg.DefaultExt = Value
        End Set
    End Property
    '*****************************************************************************
    '* Purpose: TO retrieve a single file path and name, returns a filename w/path
    '* Parameters: Title - Title for the save file dialog
    '*             DefaultFile - Default filename, leave empty for none
    '* Returns: Nothing, uses outputfile, selectedpath/filename as properties
    '* Last revision: 23/3/04
    '*****************************************************************************
    Public Sub GetOutputFile(ByVal Title As String, ByVal DefaultFile As String)

        SaveMode = True

        If DefaultFile <> "" Then
            SaveFileDlg.FileName = DefaultFile
        Else
            SaveFileDlg.FileName = DefaultFilename
        End If

        WindowTitle = Title

        If ForbidExisting = True Then
            ' Existing files are rejected after the dialog closes, so the dialog's own overwrite
            ' question would be redundant.
            SaveFileDlg.OverwritePrompt = False
        Else
            SaveFileDlg.OverwritePrompt = True
        End If

        SaveFileDlg.CheckPathExists = True

        DisplaySaveDialog()
        'If file exists, get them to try again
        If Cancelled = False Then
            If ForbidExisting = True Then
                ' Each rejected name reshows the dialog through a nested call. This repeats until
                ' the user picks a name that does not exist or cancels, and Cancelled reflects the
                ' last dialog.
                If cFile.FileExists(OutputFile) Then
                    MsgBox("You cannot overwrite an existing file. Please try again.")
                    GetOutputFile(Title, DefaultFile)
                End If
            End If
        End If

    End Sub

    Public Sub GetFilename()
        SaveMode = False
        DisplayOpenDialog()
    End Sub

    Private Sub DisplayOpenDialog()
        Try

            If DefaultFilename <> "" Then
                ' Only the file name part is given; the folder comes from InitialDirectory.
                OpenFileDlg.FileName = cFile.FileOnly(DefaultFilename)
            Else
                OpenFileDlg.FileName = ""
            End If

            ' Restores the process current directory when the dialog closes, so browsing does not
            ' change relative paths used elsewhere.
            OpenFileDlg.RestoreDirectory = True
            OpenFileDlg.InitialDirectory = mvarDefaultPath
            OpenFileDlg.Title = WindowTitle

            ' Only Cancel counts as cancelled; any other result is treated as a selection.
            If OpenFileDlg.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Cancelled = True
            Else

                SelectedFilename = cFile.FileExPath(OpenFileDlg.FileName)
                SelectedPath = cFile.PathOnly(OpenFileDlg.FileName)

                ' Rip off trailing backslash if there
                If CompatStd.Len(SelectedPath) > 1 Then
                    ' The length check keeps a lone separator. With a backslash separator,
                    ' "C:\Data\" becomes "C:\Data".
                    If Strings.Right(SelectedPath, 1) = SepChar() Then
                        SelectedPath = Strings.Left(SelectedPath, CompatStd.Len(SelectedPath) - 1)
                    End If
                End If

                If SaveMode = True Then
                    'Base what we save, on what they select
                    OutputFile = SelectedFilename
                End If

                ' Cancelled is a public field that keeps its value between calls, so every
                ' successful pick must clear it.
                Cancelled = False

            End If
        Catch ex As Exception
            ' Any dialog or path error is logged and reported as a cancel, so callers never see an
            ' exception.
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
            Cancelled = True
        End Try

    End Sub

    Private Sub DisplaySaveDialog()
        Try

            ' A set DefaultFilename replaces what GetOutputFile put in FileName, so the
            ' DefaultFile argument only shows when DefaultFilename is empty.
            If DefaultFilename <> "" Then
                SaveFileDlg.FileName = cFile.FileOnly(DefaultFilename)
            End If

            SaveFileDlg.InitialDirectory = mvarDefaultPath
            SaveFileDlg.Title = WindowTitle

            If SaveFileDlg.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Cancelled = True
            Else

                SelectedFilename = cFile.FileExPath(SaveFileDlg.FileName)
                SelectedPath = cFile.PathOnly(SaveFileDlg.FileName)
                ' This runs before OutputFile is assigned, so OutputFile gets the name with ".*"
                ' removed.
                SelectedFilename = CompatStd.Replace(SelectedFilename, ".*", "")


                ' Rip off trailing backslash if there
                If CompatStd.Len(SelectedPath) > 1 Then
                    If Strings.Right(SelectedPath, 1) = SepChar() Then
                        SelectedPath = Strings.Left(SelectedPath, CompatStd.Len(SelectedPath) - 1)
                    End If
                End If

                OutputFile = SelectedFilename
                Cancelled = False

            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
            Cancelled = True
        End Try

    End Sub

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

    Public ReadOnly Property PathPlusFilename() As String
        Get
            ' SelectedPath has had its trailing separator removed, so one is added back before the
            ' file name.
            PathPlusFilename = cFile.AddSlashIfMissing(SelectedPath) & SelectedFilename
        End Get
    End Property


End Class
