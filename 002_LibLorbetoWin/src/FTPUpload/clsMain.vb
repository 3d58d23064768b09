' Lets callers manage a list of FTP sites and upload files with a progress form. The constructor
' writes the shared DATAPATH and SITESFILE globals and loads the site list into cSites, so it must
' run before FTPSites or any upload. Every UploadFile overload ends in the six-argument one, which
' shows the single fUpload form and hands the work to its DoUpload. The form's progress, error and
' finished events are raised again as this class's own events.
Imports LibLorbetoWin.Globals.modGlobals

Namespace FTPUpload
Public Class clsMain
    Event FTPProgress(strMessage As String)
    Event FTPErrorMsg(strMessage As String)
    Event FTPFinished()

    Private WithEvents fUpload As New frmUpload
    Private mvarSilent As Boolean

    ''' <summary>
    ''' These are shared globals, so a second instance built with another path overwrites them for
    ''' all code that reads modGlobals.
    ''' </summary>
    Public Sub New(ParentDataPath As String)
        DATAPATH = ParentDataPath
        SITESFILE = System.IO.Path.Combine(DATAPATH, "Sites.xml")
        cSites = New clsSites
        cSites.LoadSites(SITESFILE)
    End Sub

    Public Function ShowMainForm() As DialogResult
        Using fMain As New frmMain
            Return fMain.ShowDialog()
        End Using
    End Function

    ''' <summary>
    ''' Sends one file to the site's default location: the empty DestFolder goes through the
    ''' four-argument overload, which fixes Silent to False and PASV to True.
    ''' </summary>
    Public Function UploadFile(SiteName As String, FileName As String, AsciiUpload As Boolean) As Boolean
        mvarSilent = False
        Dim FilesWithPaths As Collection = New Collection
        FilesWithPaths.Add(FileName)
        UploadFile = UploadFile(SiteName, "", FilesWithPaths, AsciiUpload)
    End Function

    ''' <summary>
    ''' Wraps the single name in a one-item Collection; passive mode is always True on this path.
    ''' </summary>
    Public Function UploadFile(SiteName As String, DestFolder As String, ByRef FileName As String,
                               AsciiUpload As Boolean, Silent As Boolean) As Boolean
        'kept for compatibility!
        mvarSilent = Silent
        Dim FilesWithPaths As Collection = New Collection
        FilesWithPaths.Add(FileName)
        UploadFile = UploadFile(SiteName, DestFolder, FilesWithPaths, AsciiUpload, Silent, True)
    End Function

    Public Function UploadFile(SiteName As String, DestFolder As String, ByRef FilesWithPaths As Collection,
                               AsciiUpload As Boolean) As Boolean
        'kept for compatibility!
        UploadFile = UploadFile(SiteName, DestFolder, FilesWithPaths, AsciiUpload, False, True)
    End Function

    ''' <summary>
    ''' The form is shown before DoUpload runs, and DoUpload's Boolean is the result. FilesWithPaths
    ''' is ByRef, so DoUpload may replace the caller's collection.
    ''' </summary>
    Public Function UploadFile(SiteName As String, DestFolder As String, ByRef FilesWithPaths As Collection,
                               AsciiUpload As Boolean, Silent As Boolean, PASV As Boolean) As Boolean
        mvarSilent = Silent
        fUpload.Show()
        UploadFile = fUpload.DoUpload(SiteName, DestFolder, FilesWithPaths, AsciiUpload, mvarSilent, PASV)
    End Function

    ''' <summary>
    ''' Same as the four-argument form with an empty destination folder.
    ''' </summary>
    Public Function UploadFile(SiteName As String, ByRef FilesWithPaths As Collection, AsciiUpload As Boolean) As Boolean
        mvarSilent = False
        UploadFile = UploadFile(SiteName, "", FilesWithPaths, AsciiUpload)
    End Function

    Public Function FTPSites() As Collection
        FTPSites = cSites.Sites()
    End Function

    Private Sub fUpload_FTPErrorMsg(ErrorMessage As String) Handles fUpload.FTPErrorMsg
        RaiseEvent FTPErrorMsg(ErrorMessage)
    End Sub

    ''' <summary>
    ''' The form is hidden before the event is raised, so handlers already see it closed.
    ''' </summary>
    Private Sub fUpload_FTPFinished() Handles fUpload.FTPFinished
        fUpload.Hide()
        RaiseEvent FTPFinished()
    End Sub

    Private Sub fUpload_FTPProgress(strMessage As String) Handles fUpload.FTPProgress
        RaiseEvent FTPProgress(strMessage)
    End Sub
End Class
End Namespace
