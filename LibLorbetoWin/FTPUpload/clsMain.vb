' Lets a host program manage FTP sites and run uploads and downloads through one object. The
' constructor points the shared modGlobals state at the caller's data folder and reloads Sites.xml
' into the shared site list, so it must run before any site lookup. Each transfer shows a reused
' form and hands the work to it. The upload overloads all funnel into the collection version. The
' upload form's progress, error and finished events are re-raised to the caller.
Option Strict On
Option Explicit On

Imports System.Windows.Forms
Imports LibLorbeto

Namespace FTPUpload
Public Class clsMain
    ''' <summary>
    ''' These three events only relay the upload form's events of the same names; nothing here
    ''' raises them for downloads.
    ''' </summary>
    Public Event FTPProgress(ByVal strMessage As String)
    Public Event FTPErrorMsg(ByVal strMessage As String)
    Public Event FTPFinished()

    ''' <summary>
    ''' Both forms are created once with this object and reused for every transfer, so each call
    ''' shows the same window instance.
    ''' </summary>
    Private WithEvents fDownload As New frmDownload
    Private WithEvents fUpload As New frmUpload
    ''' <summary>
    ''' Holds the Silent flag of the latest transfer call, which is passed straight on to the form.
    ''' </summary>
    Private mvarSilent As Boolean

    ''' <summary>
    ''' Replaces modGlobals.cSites with a freshly loaded list, so creating a second clsMain reloads
    ''' the list for all code using modGlobals; for example, a ParentDataPath of C:\Data gives
    ''' SITESFILE C:\Data\Sites.xml.
    ''' </summary>
    Public Sub New(ByVal ParentDataPath As String)
        MyBase.New()
        modGlobals.DATAPATH = ParentDataPath
        modGlobals.SITESFILE = IO.Path.Combine(modGlobals.DATAPATH, "Sites.xml")
        modGlobals.cSites = New clsSites
        modGlobals.cSites.LoadSites(modGlobals.SITESFILE)

    End Sub
    ''' <summary>
    ''' Shows frmMain modally and disposes it on return, passing its dialog result back unchanged.
    ''' </summary>
    Public Function ShowMainForm() As DialogResult
        Using mv As New frmMain
            Return mv.ShowDialog()
        End Using
    End Function
    ' Downloads files from a remote site to a local folder.
    Public Function DownloadFile(ByVal SiteName As String, _
                                 ByVal SourceFolder As String, _
                                 ByVal DestFolder As String, _
                                 ByVal Filenames As LibLorbeto.clsCollection(Of String), _
                                 ByVal AsciiDownload As Boolean, _
                                 ByVal Silent As Boolean) As Boolean

        mvarSilent = Silent
        ' The form is shown modelessly before the transfer starts so it is visible while it works;
        ' the result of DoDownload is returned as is.
        fDownload.Show()
        Return fDownload.DoDownload(SiteName, SourceFolder, Filenames, DestFolder, AsciiDownload, mvarSilent)
    End Function
    ''' <summary>
    ''' Uploads one file with an empty destination folder and Silent forced to False, by calling the
    ''' collection overload directly.
    ''' </summary>
    Public Function UploadFile(ByVal SiteName As String, ByVal FileName As String, ByVal AsciiUpload As Boolean) As Boolean
        mvarSilent = False
        Return UploadFile(SiteName, "", New clsCollection(Of String) From {FileName}, AsciiUpload, False)
    End Function

    Public Function UploadFile(ByVal SiteName As String, _
                               ByVal DestFolder As String, _
                               ByVal FileName As String, _
                               ByVal AsciiUpload As Boolean, _
                               ByVal Silent As Boolean) As Boolean
        ' Wraps the single name in a one-item collection and passes everything else unchanged.
        Return UploadFile(SiteName, DestFolder, New clsCollection(Of String) From {FileName}, AsciiUpload, Silent)
    End Function


    Public Function UploadFile(ByVal SiteName As String, _
                               ByVal DestFolder As String, _
                               ByVal FilesWithPaths As clsCollection(Of String), _
                               ByVal AsciiUpload As Boolean, _
                               ByVal Silent As Boolean) As Boolean
        mvarSilent = Silent

        fUpload.Show()
        Return fUpload.DoUpload(SiteName, DestFolder, FilesWithPaths, AsciiUpload, mvarSilent)
    End Function

    ''' <summary>
    ''' Only the upload form is told to stop; a running download is not affected.
    ''' </summary>
    Public Sub HaltUploads()
        fUpload.HaltUploads()
    End Sub
    Public Function FTPSites() As clsCollection(Of clsSite)
        ' Returns the shared collection object itself, so sites the caller adds or removes change
        ' the list every other user of modGlobals sees.
        Return cSites.Sites
    End Function

    Private Sub fUpload_FTPErrorMsg(ByVal ErrorMessage As String) Handles fUpload.FTPErrorMsg
        RaiseEvent FTPErrorMsg(ErrorMessage)
    End Sub

    Private Sub fUpload_FTPFinished() Handles fUpload.FTPFinished
        ' The form is hidden, not closed, so the same fUpload instance can be shown again for the
        ' next upload.
        fUpload.Hide()
        RaiseEvent FTPFinished()
    End Sub

    Private Sub fUpload_FTPProgress(ByVal strMessage As String) Handles fUpload.FTPProgress
        RaiseEvent FTPProgress(strMessage)
    End Sub

End Class
End Namespace
