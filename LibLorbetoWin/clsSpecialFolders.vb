' Returns standard per-user and system folder paths, several of them given a trailing separator by
' clsFile.AddSlashIfMissing, with fallbacks to the My Documents area when a lookup throws. The
' clsFile helper is created in the constructor and shared by the slash-adding and folder-trimming
' calls.
Imports LibLorbeto
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.FileIO
Imports System.ComponentModel
Imports System.Diagnostics.CodeAnalysis

Public Class clsSpecialFolders
    Private cFile As clsFile

    Public Sub New()
        cFile = New clsFile()
    End Sub

    Public Function LocalAppFolderWithVersion() As String
        ' The My-namespace application-data folder is built from company, product and version, so
        ' this path includes the version level.
        LocalAppFolderWithVersion = cFile.AddSlashIfMissing(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData)
    End Function

    Public Function LocalAppFolderNoVersion() As String
        Dim mstrFolder As String = ""
        Try
            mstrFolder = cFile.AddSlashIfMissing(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData)
            ' RemoveLastFolder works on the slash-terminated path to drop the version level; any
            ' exception falls back to MyDocsAppFolder.
            LocalAppFolderNoVersion = cFile.RemoveLastFolder(mstrFolder)
        Catch ex As Exception
            'fall back to My Documents folder
            LocalAppFolderNoVersion = MyDocsAppFolder()
        End Try
    End Function

    Public Function TempFolder() As String
        ' Unlike UserTempFolder, no trailing separator is added here.
        TempFolder = My.Computer.FileSystem.SpecialDirectories.Temp
    End Function


    Public Function ProgramFilesFolder() As String
        ProgramFilesFolder = My.Computer.FileSystem.SpecialDirectories.ProgramFiles
    End Function

    Public Function UserTempFolder() As String
        Try
            UserTempFolder = cFile.AddSlashIfMissing(My.Computer.FileSystem.SpecialDirectories.Temp)
        Catch ex As Exception
            Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
            UserTempFolder = MyDocsAppFolder()
        End Try
    End Function

    Public ReadOnly Property MyDocsFolder As String
        Get
            MyDocsFolder = cFile.AddSlashIfMissing(My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        End Get
    End Property

    Public Function MyDocsAppFolder() As String
        Try
            ' Combine puts a separator between the two parts; if building the path throws, the
            ' bare My Documents path is returned.
            Return System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, App.App.ExeRoot)
        Catch ex As Exception
            Return My.Computer.FileSystem.SpecialDirectories.MyDocuments
        End Try
    End Function


End Class
