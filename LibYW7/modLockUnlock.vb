' Marks a project as open by writing a lock file named after the project file and holding it open,
' unshared, through P.LockStream; UnlockProject closes that stream and erases the file.
' ProjectIsLocked treats an existing lock file as stale when it can be erased, so a project counts
' as locked only while the lock file cannot be deleted. Calling ProjectIsLocked therefore removes
' any lock file it is able to remove. AnyScenesLocked is a separate scene-level check.
Imports LibLorbeto.Globals.modGlobals

Public Module modLockUnlock

    'project lock and unlock

    Public Function LockProject(P As clsProject, ProjectFilename As String) As Boolean
        Try
            LockProject = False
            If ProjectFilename.Length = 0 Then Throw New Exception("Projectfile is blank in LockProject")

            If Not ProjectIsLocked(P, ProjectFilename) Then
                Try
                    ' The file is written first so that it exists for FileMode.Open;
                    ' FileShare.None then makes other opens and deletes fail while P.LockStream
                    ' stays open.
                    cFile.WriteTextFile(LockFile(P, ProjectFilename), "Project locked " & Date.Now, False)
                    P.LockStream = IO.File.Open(LockFile(P, ProjectFilename), IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
                    LockProject = True
                    cLog.AddAction("Locked project " & ProjectFilename)
                Catch ex As Exception
                    Throw ex
                End Try
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function UnlockProject(P As clsProject, ProjectFilename As String) As Boolean
        Try
            UnlockProject = False
            ' The project's own stream must be closed first, or its FileShare.None handle would
            ' stop EraseFile from deleting the file.
            If P.LockStream IsNot Nothing Then P.LockStream.Close()
            If cFile.EraseFile(LockFile(P, ProjectFilename)) Then
                UnlockProject = True
                cLog.AddAction("Unlocked project " & ProjectFilename)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function LockFile(P As clsProject, ProjectFilename As String) As String
        Try
            If ProjectFilename = "" Then Throw New Exception("Projectfilename empty in LockFile")
            ' For example, "novel.yw7" gives "novel.yw7.lock".
            Return ProjectFilename & ".lock"
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function ProjectIsLocked(P As clsProject, ProjectFilename As String) As Boolean
        Try
            ProjectIsLocked = False

            If Not cFile.FileExists(LockFile(P, ProjectFilename)) Then
                Return False
            End If

            ' Erasing is the test: a deletable lock file is removed and the function returns its
            ' default False, while a file that cannot be erased means locked.
            If Not cFile.EraseFile(LockFile(P, ProjectFilename)) Then
                Return True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function AnyScenesLocked(P As clsProject) As Boolean
        ' The scan runs from FirstIndex to LastIndex and stops at the first scene that is Locked
        ' or EditingExternal; with no such scene the result is False.
        For I As Integer = P.Scenes.FirstIndex To P.Scenes.LastIndex
            Dim scn As clsScene = P.Scenes.ByIndex(I)
            If scn.Locked Or scn.EditingExternal Then
                Return True
            End If
        Next
        Return False
    End Function

End Module
