Imports LibLorbeto
Imports LibLorbeto.Globals.modGlobals
Imports LibLorbeto.Compat.CompatStd

Public Module EditorBackups

    '------------------------------------------------------
    'Backup and autosave routine
    '------------------------------------------------------
    Friend SequentialBackupTimer As Int32 = 0
    ''' <summary>
    ''' This state is module-wide and shared by every project and scene. strPreviousContent holds
    ''' the content from the last call that got past the checks.
    ''' </summary>
    Friend strPreviousContent As String = ""
    ''' <summary>
    ''' Forces a sequential copy on the first call, whatever the counter says.
    ''' </summary>
    Friend FirstBackup As Boolean = True

    Public Sub ResetBackupTimer(ByVal P As clsProject)
        SequentialBackupTimer = 0
    End Sub

    ''' <summary>
    ''' Returns True when there is nothing to save or the save is done. Returns False only on an
    ''' exception.
    ''' </summary>
    Public Function AutoBackup(ByVal P As clsProject, ByVal strRTF As String, ByVal SceneTitle As String, ByVal SceneID As Int32, ByVal ForceIt As Boolean) As Boolean
        '---------------------------------------------------------------------------
        'Simplified procedure which makes one backup file of the current scene if
        'the content has changed since the last backup.
        '---------------------------------------------------------------------------

        Dim SceneBackedUp As Boolean
        Dim strTodaysBackupFolder As String = ""
        Dim strFilename As String = ""
        Dim cBackupProject As New clsBackupProject

        Try
            '06032015Don't bother to save blank scenes
            If strRTF.Trim.Length = 0 Then Return True

            '21012015 - if the projects previous and current versions are the same, then don't bother saving the file
            If Not ForceIt Then
                ' ForceIt bypasses only this unchanged check, not the blank check above.
                If strPreviousContent = strRTF Then Return True
            End If

            'Scene Title
            Dim strSceneTitle As String = SceneTitle
            If strSceneTitle <> "" Then
                strSceneTitle = cFile.CleanStringF(strSceneTitle).Trim
                ' The title is cut to 50 characters to keep filenames short.
                If strSceneTitle.Length > 50 Then strSceneTitle = strSceneTitle.Substring(0, 50)
            End If

            'Timestamp to set in filename of sequential autosave
            Dim strTimeStamp As String = Format(Now, "HH.mm.ss")
            Dim strSceneID As String = "Sc" & SceneID

            cBackupProject.MakeAutoBackupFolder(P.ProjectPath)
            strTodaysBackupFolder = cBackupProject.TodaysBackupFolder(P.ProjectPath)
            cFile.MkMissingDir(strTodaysBackupFolder)

            'Sequential backup
            If cSettings.sGet("AutoBackupSequential", True) Then
                ' The counter counts calls, not time. With the default of 5, the first call writes
                ' a file, then calls 6, 11 and so on.
                SequentialBackupTimer += 1

                If (SequentialBackupTimer >= cSettings.sGet("SequentialFrequency", 5)) Or FirstBackup Then

                    SequentialBackupTimer = 0
                    strFilename = IO.Path.Combine(strTodaysBackupFolder, cFile.FileOnly(cFile.FileWithoutExt(P.FileWithPath())))
                    strFilename &= " [ID-" & SceneID
                    strFilename &= "] " & strTimeStamp
                    strFilename &= " " & strSceneTitle & ".rtf"

                    'We must ensure there are no illegal chars before we save to disk
                    strFilename = cFile.RemoveIllegalChars(strFilename)
                    ' If the write fails, it is retried once without the title.
                    If Not cFile.WriteAsciiForced(strFilename, strRTF) Then
                        strFilename = Replace(strFilename, " " & strSceneTitle, "")
                        cFile.WriteAsciiForced(strFilename, strRTF)
                    End If

                    SceneBackedUp = True 'Force a save
                    FirstBackup = False
                End If
            Else
                'No need for sequential backup??
                'We still need to save the file as a latest version of the scene file
                strFilename = IO.Path.Combine(strTodaysBackupFolder, strSceneID & " " & strSceneTitle & ".rtf")
                If Not cFile.WriteAsciiForced(strFilename, strRTF) Then
                    strFilename = Replace(strFilename, " " & strSceneTitle, "")
                    cFile.WriteAsciiForced(strFilename, strRTF)
                End If
                SceneBackedUp = True    'Force a save
            End If

            'Zip here if something was saved
            If SceneBackedUp Then
                P.RaiseProgress("Last Autosave: " & Format(Now, "HH:mm:ss"))
                'We need to zip BEFORE saving the metadata
                Dim cZip As New SJZip.clsZipFile
                Dim ZipFile As String = IO.Path.Combine(strTodaysBackupFolder, "SequentialSceneBackups.zip")
                '24102017Only delete the single scene if it was successfully added to the zip archive
                If cZip.Zip(ZipFile, strFilename, cFile.PathOnly(strFilename)) Then
                    cFile.EraseFile(strFilename)
                End If
            End If

            ' This is updated only when something was written, so content the counter skipped is
            ' still written on a later call.
            If SceneBackedUp Then strPreviousContent = strRTF
            Return True
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function
End Module
