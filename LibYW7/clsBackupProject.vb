Imports LibLorbeto
Imports LibLorbeto.Globals.modGlobals

''' <summary>
''' Zips the project file (with the settings file) into the project's AutoBackups folder, one
''' subfolder a day, or into an alternative folder.
''' </summary>
Public Class clsBackupProject

    Public Const AutoBackupsSubfolder As String = "AutoBackups"

    Public Function AutobackupsFolder(ProjectPath As String) As String
        Return IO.Path.Combine(ProjectPath, AutoBackupsSubfolder)
    End Function

    Public Sub MakeAutoBackupFolder(ProjectPath As String)
        cFile.MkMissingDir(AutobackupsFolder(ProjectPath))
    End Sub

    ''' <summary>
    ''' AutoBackups\yyyy-MM-dd under the project folder.
    ''' </summary>
    Public Function TodaysBackupFolder(ProjectPath As String) As String
        Return IO.Path.Combine(AutobackupsFolder(ProjectPath), Format(Now, "yyyy-MM-dd"))
    End Function

    ''' <summary>
    ''' The zip today's backup of the project file goes to, e.g. "Novel Full Backup.zip".
    ''' </summary>
    Public Function TodaysBackupFilename(ProjectFile As String, FullBackup As Boolean) As String
        Return BackupFilename(TodaysBackupFolder(cFile.PathOnly(ProjectFile)), ProjectFile, FullBackup)
    End Function

    Public Function BackupProject(P As clsProject, SettingsFile As String) As Boolean
        Dim Folder As String = TodaysBackupFolder(P.ProjectPath)
        Return ZipProject(P, SettingsFile, BackupFilename(Folder, P.FileWithPath, True))
    End Function

    ''' <summary>
    ''' The same backup into AltFolder. An empty or missing folder is an error.
    ''' </summary>
    Public Function BackupProjectToAltfolder(P As clsProject, SettingsFile As String, FullBackup As Boolean, AltFolder As String) As Boolean
        If AltFolder.Length = 0 OrElse Not cFile.FolderExists(AltFolder) Then
            Throw New Exception("Alternate backup folder '" & AltFolder & "' not found.")
        End If
        Return ZipProject(P, SettingsFile, BackupFilename(AltFolder, P.FileWithPath, FullBackup))
    End Function

    ''' <summary>
    ''' Adds one file to a zip (created if missing), stored relative to BaseFolder.
    ''' </summary>
    Public Function BackupThisFile(Filename As String, ZipFile As String, BaseFolder As String) As Boolean
        Try
            If Not cFile.FileExists(Filename) Then Return False
            Dim cZip As New SJZip.clsZipFile
            Return cZip.Zip(ZipFile, Filename, BaseFolder)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    Private Function BackupFilename(Folder As String, ProjectFile As String, FullBackup As Boolean) As String
        Dim Root As String = cFile.FileOnly(cFile.FileWithoutExt(ProjectFile))
        If FullBackup Then Root &= " Full Backup"
        Return IO.Path.Combine(Folder, Root & ".zip")
    End Function

    Private Function ZipProject(P As clsProject, SettingsFile As String, ZipFile As String) As Boolean
        Try
            cFile.MkMissingDir(cFile.PathOnly(ZipFile))
            ' A new zip each time, so the backup holds the project as it is now.
            If cFile.FileExists(ZipFile) Then cFile.EraseFile(ZipFile)
            If Not BackupThisFile(P.FileWithPath, ZipFile, P.ProjectPath) Then Return False
            If SettingsFile.Length > 0 Then BackupThisFile(SettingsFile, ZipFile, cFile.PathOnly(SettingsFile))
            P.LastFullBackupFilename = ZipFile
            cLog.Add("Backed up " & P.FileWithPath & " to " & ZipFile)
            Return True
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

End Class
