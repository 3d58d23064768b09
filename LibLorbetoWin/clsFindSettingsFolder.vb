Imports System.IO
Imports LibLorbetoWin.Globals.modGlobals

Public Class clsFindSettingsFolder
    ' <summary>
    ' Searches for a settings file with a given name and works out the correct folder to use for data files.
    ' Call this from the FormLoad event of your main form.
    ' Order of precedence:
    ' 1. From basepath.ini
    ' 2. From current directory
    ' 3. From Application.Startup directory
    ' 4. From the user's Application Data directory (if exists)
    ' 5. From MyDocuments\AppName (if exists)
    ' 6. Else return the user's Application Data directory.
    ' </summary>
    ' <param name="SettingsFilename">Checks for the existence of this file name. Usually a database filename</param>
    ' <param name="PreferMyDocs">Normally, when nothing is found, return the 'local' AppData folder. If this is set to True
    ' then we return MyDocuments.</param>
    Public Function FindSettingsFolder(ByVal SettingsFilename As String, Optional ByVal PreferMyDocs As Boolean = False) As String
        ' Only the file name is searched for, and any folder part passed in is dropped.
        SettingsFilename = Path.GetFileName(SettingsFilename)
        Dim Result As String = ""

        ' Attempt to read basepath.ini
        Dim inifile As String = Path.Combine(CurDir(), "basepath.ini")
        Try
            If modMy.MyComputer.FileSystem.FileExists(inifile) Then
                Result = modMy.MyComputer.FileSystem.ReadAllText(inifile).Replace(vbCr, "").Replace(vbLf, "").Trim
                ' The ini must hold a single folder path. Line breaks are removed, and a
                ' folder that does not exist is ignored so the search goes on.
                If Result <> "" AndAlso Not modMy.MyComputer.FileSystem.DirectoryExists(Result) Then Result = ""
            End If
        Catch ex As Exception
        End Try

        ' Look for a database in the current working directory
        Try
            ' Each step runs only while Result is still empty, so the first hit wins.
            If Result = "" Then
                Dim mdbpath As String
                mdbpath = Path.Combine(CurDir(), SettingsFilename)
                If cFile.FileExists(mdbpath) Then
                    Result = Path.GetDirectoryName(mdbpath)
                End If
            End If
        Catch ex As Exception
        End Try

        ' Look for database in the application path (program files)
        Try
            If Result = "" Then
                Dim mdbpath As String
                mdbpath = Path.Combine(App.Path, SettingsFilename)
                If cFile.FileExists(mdbpath) Then
                    Result = Path.GetDirectoryName(mdbpath)
                End If
            End If
        Catch ex As Exception
        End Try

        ' Look for database in the 'local' program folder

        Try
            If Result = "" Then
                Dim mdbpath As String
                mdbpath = Path.Combine(GetLocalAppFolder(), SettingsFilename)
                If cFile.FileExists(mdbpath) Then
                    Result = Path.GetDirectoryName(mdbpath)
                End If
            End If
        Catch ex As Exception
        End Try

        ' Look for database in MyDocuments\PrgRoot
        Try
            If Result = "" AndAlso cFile.FolderExists(modMy.MyComputer.FileSystem.SpecialDirectories.MyDocuments) Then
                Dim mdbpath As String
                mdbpath = Path.Combine(Path.Combine(modMy.MyComputer.FileSystem.SpecialDirectories.MyDocuments, App.ExeRoot), SettingsFilename)
                If cFile.FileExists(mdbpath) Then
                    Result = Path.GetDirectoryName(mdbpath)
                End If
            End If
        Catch ex As Exception
        End Try
        ' If we get here then there is no existing database, so pick the data folder
        Try
            If Result = "" Then
                Result = GetLocalAppFolder()

                ' With PreferMyDocs, the folder My Documents\ExeRoot is created if missing. If
                ' My Documents does not exist, the local app folder is returned. Creation
                ' failures are ignored, so the returned folder may not exist.
                If PreferMyDocs AndAlso cFile.FolderExists(modMy.MyComputer.FileSystem.SpecialDirectories.MyDocuments) Then
                    Result = Path.Combine(modMy.MyComputer.FileSystem.SpecialDirectories.MyDocuments, App.ExeRoot)
                    ' Create folder
                    Try
                        cFile.MkMissingDir(Result)
                    Catch ex As Exception
                    End Try
                End If
            End If
        Catch ex As Exception
        End Try
        ' This is "" only if every step failed with an exception.
        Return Result

    End Function

    Private Function GetLocalAppFolder() As String
        Dim Result As String = ""
        Try

            Result = modMy.MyComputer.FileSystem.SpecialDirectories.CurrentUserApplicationData
            ' CurrentUserApplicationData ends in a version folder. Blanking the last segment
            ' drops that folder and keeps a trailing separator, e.g. "X\Co\Prod\V" becomes
            ' "X\Co\Prod\".
            Dim bits As String() = Split(Result, Path.DirectorySeparatorChar)
            bits(bits.Length - 1) = ""
            Result = Join(bits, Path.DirectorySeparatorChar)
        Catch ex As Exception
        End Try
        Return Result
    End Function
End Class
