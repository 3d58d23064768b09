' Holds one copy job: a list of source folders, one destination, and the filter, differential and
' sync settings that go with them, all kept in private fields and written to and read from a flat
' tag-based XML text. Sources are entered as CRLF-separated text through SetSource or loaded by
' CreateFromXML, then turned into absolute paths by ParsedSource, and ParsedDest builds the
' matching destination for each one by appending the source's last folder name. DataAsXML and
' CreateFromXML must stay in step tag for tag, including the cFields block that follows the fixed
' tags. SetupFilteredFolders has to run before ExcludeThisFolder so that the exclude list matches
' the current settings.
Imports LibLorbeto.XMLClasses
Imports LibLorbetoWin.Globals
Imports Microsoft.VisualBasic.CompilerServices

Namespace CaldaLor
    ''' <summary>
    ''' Each instance is one job; a caller builds it with the property setters or CreateFromXML,
    ''' then asks per-source and per-file questions while copying.
    ''' </summary>
    Public Class clsJob
        '2.0:
        ' add include extensions
        ' add exclude extensions
        ' add filter date
        ' add after date
        ' add only copy newer

        '2.17:
        ' allow source to have multiple paths (i.e. the rest of the code will run a copy or sync routine for each source path). The destination will be the same. This was a request from a user to allow copying of overlapping folders to the same destination. i.e. \yCopy src A\specialfolder and \yCopy src B\specialfolder to \yCopy dest\AllSpecialFolders
        Private Const MinFileVersion As Integer = 2
        ''' <summary>
        ''' Written into MINVER on save; CreateFromXML refuses any file whose MINVER is greater than
        ''' MinFileVersion, so raising this value locks out older readers of files saved by this
        ''' class.
        ''' </summary>
        Private Const MyFileVersion As Integer = 2
        ''' <summary>
        ''' Holds named extra settings such as ExcludeFoldersStartingWith; they are saved and loaded
        ''' through cFields' own XML, not through the tags below.
        ''' </summary>
        Private cFields As New clsFields
        ''' <summary>
        ''' Rebuilt by SetupFilteredFolders from the exclude file and string; ExcludeThisFolder only
        ''' consults it when FilterExcludeFolders is set.
        ''' </summary>
        Private cExcludeFolders As New clsExcludeFolders
        ''' <summary>
        ''' Stored as entered; date conversion, trailing slash and the source's folder name are only
        ''' applied when ParsedDest is read.
        ''' </summary>
        Private mvarDestFolder As String = ""
        ''' <summary>
        ''' A VB Collection of source path strings with 1-based indexes, which every loop over it
        ''' relies on.
        ''' </summary>
        Private colSource As New Collection
        Private MaxSource As Integer = 50

        Public Property ExcludeFoldersStartingWith() As String
            Get
                ' Read from and written to cFields rather than a private field, so this value
                ' reaches the job XML only through cFields.DataAsXML.
                Return cFields.Field("ExcludeFoldersStartingWith")
            End Get
            Set(ByVal Value As String)
                cFields.Field("ExcludeFoldersStartingWith") = Value
            End Set
        End Property

        ''' <summary>
        ''' Backwards compatibility, don't delete, just in case I mess-up the IDE designer and need to create a new property to bind to
        ''' </summary>
        ''' <value>Source folder to copy</value>
        ''' <returns>Source folder to copy</returns>
        Public ReadOnly Property SourcesRaw() As Collection
            Get
                Return colSource
            End Get
        End Property

        Public ReadOnly Property ParsedSources() As Collection
            Get
                ' A new Collection is built on each read, so changes to it do not reach colSource.
                Dim Result As New Collection
                For I = 1 To SourceCount
                    Result.Add(ParsedSource(I))
                Next
                Return Result
            End Get
        End Property

        Public Sub SetSource(ByVal SourceText As String)
            ' Clearing first makes the text the complete new list instead of adding to the old
            ' one.
            colSource.Clear()
            ' Only CRLF splits lines, so text joined by bare LF stays one entry; the trimmed
            ' length decides, but the untrimmed line is stored. For example "C:" (2 characters) is
            ' logged and dropped while "C:\" is kept.
            For Each S In Split(SourceText, vbCrLf)
                If S.Trim.Length > 2 Then
                    colSource.Add(cFile.AddSlashIfMissing(S))
                Else
                    cLog.Add("Not adding '" & S.Trim & "' to source folders. Shorter than 3 characters.")
                End If
            Next
        End Sub

        Default Public ReadOnly Property ParsedDest(ByVal ParsedSource As String) As String
            Get
                ' The raw destination goes through cDateSubs.ConvertMyDateVar before anything
                ' else, so the source's folder name is appended to the converted path and not to
                ' the stored text.
                Dim Result As String = cDateSubs.ConvertMyDateVar(mvarDestFolder)
                Result = cFile.AddSlashIfMissing(Result)
                ' With source C:\pictures\ and destination C:\backups the result is
                ' C:\backups\pictures\; with destination C:\backups\pictures it stays
                ' C:\backups\pictures\.
                Result = AddSourceToDest(ParsedSource, Result)
                ' A relative destination is resolved by GetFullPath against the process's current
                ' directory, so the same job can point elsewhere if that directory changes.
                If System.IO.Path.IsPathRooted(Result) = False Then Result = System.IO.Path.GetFullPath(Result)
                Return Result
            End Get
        End Property

        Public ReadOnly Property ParsedDifferentialPrimary(ByVal ParsedSource As String) As String
            Get
                ' Built the same way as ParsedDest, so the primary folder for a differential run
                ' gets the same source folder name appended as the destination does.
                Dim Result As String = cDateSubs.ConvertMyDateVar(mvarDifferentialPrimaryFolder)
                Result = cFile.AddSlashIfMissing(Result)
                Result = AddSourceToDest(ParsedSource, Result)
                If System.IO.Path.IsPathRooted(Result) = False Then Result = System.IO.Path.GetFullPath(Result)
                Return Result
            End Get
        End Property

        Public ReadOnly Property JoinedSourceRaw() As String
            Get
                Dim Result As New System.Text.StringBuilder
                For I = 1 To SourceCount
                    ' Raw entries in their stored order, one per line, in the CRLF form that
                    ' SetSource splits on.
                    Result.AppendLine(colSource(I))
                Next
                Return Result.ToString
            End Get
        End Property

        Public ReadOnly Property JoinedSourceParsed() As String
            Get
                Dim Result As New System.Text.StringBuilder
                For I = 1 To SourceCount
                    ' Indexes a freshly built ParsedSources collection on each pass, so each line
                    ' is the absolute form of the matching raw entry.
                    Result.AppendLine(ParsedSources(I))
                Next
                Return Result.ToString
            End Get
        End Property

        Public ReadOnly Property ParsedSource(ByVal I As Integer) As String
            Get
                ' Only unrooted paths are changed; GetFullPath turns them into absolute paths
                ' against the current directory, while rooted ones come back exactly as stored.
                If System.IO.Path.IsPathRooted(SourceFolderRaw(I)) = False Then
                    Return System.IO.Path.GetFullPath(SourceFolderRaw(I))
                Else
                    Return SourceFolderRaw(I)
                End If
            End Get
        End Property

        Public ReadOnly Property SourceCount() As Integer
            Get
                Return colSource.Count
            End Get
        End Property

        Public ReadOnly Property SourceFolderRaw(ByVal Index As Integer) As String
            Get
                ' Index is 1-based, from 1 to SourceCount; the Collection throws for any other
                ' value.
                Return colSource(Index)
            End Get
        End Property

        ''' <summary>
        ''' Write-only; readers use UnparsedDestFolder for the stored text or ParsedDest for the
        ''' path used to copy.
        ''' </summary>
        Public WriteOnly Property DestFolder() As String
            Set(ByVal Value As String)
                'Set the property value.
                mvarDestFolder = Value
            End Set
        End Property
        Public ReadOnly Property UnparsedDestFolder() As String
            Get
                Return mvarDestFolder
            End Get
        End Property

        Public Property FilterExcludeFolders() As Boolean
            Get
                Return mvarFilterExcludeFolders
            End Get
            Set(ByVal Value As Boolean)
                mvarFilterExcludeFolders = Value
            End Set
        End Property
        Dim mvarFilterExcludeFolders As Boolean

        Public Property ExcludeFoldersFile() As String
            Get
                Return mvarExcludeFoldersFile
            End Get
            Set(ByVal Value As String)
                mvarExcludeFoldersFile = Value
            End Set
        End Property
        Dim mvarExcludeFoldersFile As String = ""

        ''' <summary>
        ''' For differential batch
        ''' </summary>
        ''' <returns></returns>
        Public Property DifferentialPrimaryFolder() As String
            Get
                Return mvarDifferentialPrimaryFolder
            End Get
            Set(ByVal Value As String)
                mvarDifferentialPrimaryFolder = Value
            End Set
        End Property
        Dim mvarDifferentialPrimaryFolder As String = ""


        Public Property ExcludeFoldersString() As String
            Get
                Return mvarExcludeFoldersString
            End Get
            Set(ByVal Value As String)
                mvarExcludeFoldersString = Value
            End Set
        End Property
        Dim mvarExcludeFoldersString As String = ""

        Public Property FilterExcludeExt() As Boolean
            Get
                Return mvarFilterExcludeExt
            End Get
            Set(ByVal Value As Boolean)
                mvarFilterExcludeExt = Value
            End Set
        End Property
        Dim mvarFilterExcludeExt As Boolean

        Public Property FilterIncludeExt() As Boolean
            Get
                Return mvarFilterIncludeExt
            End Get
            Set(ByVal Value As Boolean)
                mvarFilterIncludeExt = Value
            End Set
        End Property
        Dim mvarFilterIncludeExt As Boolean

        Public Property Differential() As Boolean
            Get
                Return mvarDifferential
            End Get
            Set(ByVal Value As Boolean)
                mvarDifferential = Value
            End Set
        End Property
        Dim mvarDifferential As Boolean

        Public Property IncludeExt() As String
            Get
                Return mvarIncludeExt
            End Get
            Set(ByVal Value As String)
                mvarIncludeExt = Value
            End Set
        End Property
        Dim mvarIncludeExt As String = ""


        Public Property ExcludeExt() As String
            Get
                Return mvarExcludeExt
            End Get
            Set(ByVal Value As String)
                mvarExcludeExt = Value
            End Set
        End Property
        Dim mvarExcludeExt As String = ""

        Public Property FilterDate() As Boolean
            Get
                Return mvarFilterDate
            End Get
            Set(ByVal Value As Boolean)
                mvarFilterDate = Value
            End Set
        End Property
        Dim mvarFilterDate As Boolean

        Public Property AfterDate() As Date
            Get
                Return mvarAfterDate
            End Get
            Set(ByVal Value As Date)
                mvarAfterDate = Value
            End Set
        End Property
        Dim mvarAfterDate As Date

        Public Property OnlyCopyNewer() As Boolean
            Get
                Return mvarOnlyCopyNewer
            End Get
            Set(ByVal Value As Boolean)
                mvarOnlyCopyNewer = Value
            End Set
        End Property
        Dim mvarOnlyCopyNewer As Boolean

        Public Property DoCount() As Boolean
            Get
                Return mvarDoCount
            End Get
            Set(ByVal Value As Boolean)
                mvarDoCount = Value
            End Set
        End Property
        Dim mvarDoCount As Boolean

        Public Property Sync() As Boolean
            Get
                Return mvarSync
            End Get
            Set(ByVal Value As Boolean)
                mvarSync = Value
            End Set
        End Property
        Dim mvarSync As Boolean

        Public Property IgnoreNoBackupYCP() As Boolean
            Get
                Return mvarIgnoreNoBackupYCP
            End Get
            Set(ByVal Value As Boolean)
                mvarIgnoreNoBackupYCP = Value
            End Set
        End Property
        Dim mvarIgnoreNoBackupYCP As Boolean

        ''' <summary>
        ''' Resets only some settings; DestFolder, ExcludeFoldersFile, AfterDate, DoCount and
        ''' IgnoreNoBackupYCP are left alone here and rely on CreateFromXML overwriting them.
        ''' </summary>
        Private Sub Clear()
            mvarFilterDate = False
            mvarFilterExcludeFolders = False
            mvarFilterExcludeExt = False
            mvarFilterIncludeExt = False
            mvarDifferential = False
            mvarIncludeExt = ""
            mvarExcludeExt = ""
            mvarExcludeFoldersString = ""
            mvarDifferentialPrimaryFolder = ""
            mvarOnlyCopyNewer = False
            mvarSync = False
        End Sub

        Public Function CreateFromXML(ByVal XMLData As String) As Boolean
            Dim Result As Boolean = False

            ' Reset before the try, so even a load that fails or is rejected leaves the flags and
            ' strings listed in Clear at their defaults.
            Clear()

            Try
                ' Sources are emptied before the version check, so a rejected newer file leaves
                ' the job with no sources but with its old destination and the other fields Clear
                ' does not touch.
                colSource.Clear()

                '------------------------------------------------
                'check min version ok
                '------------------------------------------------

                If cXML.ExtractInt(XMLData, "<MINVER>", "</MINVER>") > MinFileVersion Then
                    MsgBox("Job file was saved from a newer, incompatible version of yCopy2. Please update your program via http://www.com")
                    ' Leaves with the function's default False and skips every tag read below.
                    Exit Function
                Else
                    '------------------------------------------------
                    'YCOPY2 stuff
                    '------------------------------------------------
                    Dim NumSource As Integer = cXML.ExtractInt(XMLData, "<NumSource>", "</NumSource>")
                    ' Tags are read by number from 1 to NumSource; a missing or blank SourceN is
                    ' skipped without stopping the loop. Loaded sources do not pass through
                    ' AddSlashIfMissing as SetSource's do.
                    For I = 1 To NumSource
                        Dim S As String = cXML.ExtractString(XMLData, "<Source" & I & ">", "</Source" & I & ">")
                        If S.Trim.Length > 0 Then
                            colSource.Add(S)
                        End If
                    Next

                    '2018-03-21: added if-then to fix "conversion to DWord failed" error frim a new user
                    If NumSource = 0 AndAlso cXML.ExtractString(XMLData, "<SourceFolder>", "</SourceFolder>").Trim.Length > 0 Then
                        colSource.Add(cXML.ExtractString(XMLData, "<SourceFolder>", "</SourceFolder>"))
                    End If

                    mvarDestFolder = cXML.ExtractString(XMLData, "<DestFolder>", "</DestFolder>")
                    mvarFilterExcludeFolders = cXML.ExtractBool(XMLData, "<FilterExcludeFolders>", "</FilterExcludeFolders>")
                    mvarExcludeFoldersFile = cXML.ExtractString(XMLData, "<ExcludeFoldersFile>", "</ExcludeFoldersFile>")
                    mvarExcludeFoldersString = cXML.ExtractString(XMLData, "<ExcludeFoldersString>", "</ExcludeFoldersString>")
                    mvarFilterExcludeExt = cXML.ExtractBool(XMLData, "<FilterExcludeExt>", "</FilterExcludeExt>")
                    mvarFilterIncludeExt = cXML.ExtractBool(XMLData, "<FilterIncludeExt>", "</FilterIncludeExt>")
                    mvarDifferential = cXML.ExtractBool(XMLData, "<Differential>", "</Differential>")
                    mvarDifferentialPrimaryFolder = cXML.ExtractString(XMLData, "<DifferentialPrimaryFolder>", "</DifferentialPrimaryFolder>")
                    mvarIncludeExt = cXML.ExtractString(XMLData, "<IncludeExt>", "</IncludeExt>")
                    mvarExcludeExt = cXML.ExtractString(XMLData, "<ExcludeExt>", "</ExcludeExt>")
                    mvarFilterDate = cXML.ExtractBool(XMLData, "<FilterDate>", "</FilterDate>")
                    mvarOnlyCopyNewer = cXML.ExtractBool(XMLData, "<OnlyCopyNewer>", "</OnlyCopyNewer>")
                    mvarAfterDate = cXML.ExtractDate(XMLData, "<AfterDate>", "</AfterDate>")
                    mvarDoCount = cXML.ExtractBool(XMLData, "<DoCount>", "</DoCount>")
                    mvarSync = cXML.ExtractBool(XMLData, "<Sync>", "</Sync>")
                    mvarIgnoreNoBackupYCP = cXML.ExtractBool(XMLData, "<IgnoreNoBackupYCP>", "</IgnoreNoBackupYCP>")

                    ' Lets cFields pull its own tags from the same XML text, which restores values
                    ' such as ExcludeFoldersStartingWith.
                    cFields.CreateFromXML(XMLData, True)

                    Result = True
                End If


            Catch ex As Exception
                ' Any exception gives False after logging, and fields already read before the
                ' failure keep their new values.
                Result = False
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try

            Return Result
        End Function

        Public Function DataAsXML() As String
            Dim Result As New System.Text.StringBuilder
            Dim S As String

            Try
                ' The reader searches for tags by their start and end text only, so the tab
                ' indentation and line breaks here do not matter when loading.
                Result.AppendLine(vbTab & "<YCOPY2>")

                '------------------------------------------------
                'File Version
                '------------------------------------------------
                Result.AppendLine(vbTab & "<MINVER>" & MyFileVersion & "</MINVER>")

                '------------------------------------------------
                'YCOPY stuff
                '------------------------------------------------
                S = vbTab & vbTab & cXML.Enclose(SourceCount, "<NumSource>", "</NumSource>")
                Result.AppendLine(S)

                'Work through the sources, they are stored in a collection, in 1-based index
                For I = 1 To colSource.Count
                    Dim SourceI As String = colSource(I)

                    If SourceI.Trim.Length > 2 Then
                        S = vbTab & vbTab & cXML.Enclose(SourceI, "<Source" & I & ">", "</Source" & I & ">")
                        Result.AppendLine(S)
                    End If
                Next

                S = vbTab & vbTab & cXML.Enclose(mvarDestFolder, "<DestFolder>", "</DestFolder>")
                Result.AppendLine(S)

                S = vbTab & vbTab & cXML.EncloseBool(mvarFilterExcludeFolders, "<FilterExcludeFolders>", "</FilterExcludeFolders>")
                Result.AppendLine(S)

                S = vbTab & vbTab & cXML.Enclose(mvarExcludeFoldersFile, "<ExcludeFoldersFile>", "</ExcludeFoldersFile>")
                Result.AppendLine(S)

                S = vbTab & vbTab & cXML.Enclose(mvarDifferentialPrimaryFolder, "<DifferentialPrimaryFolder>", "</DifferentialPrimaryFolder>")
                Result.AppendLine(S)

                S = vbTab & vbTab & cXML.Enclose(mvarExcludeFoldersString, "<ExcludeFoldersString>", "</ExcludeFoldersString>")
                Result.AppendLine(S)

                S = vbTab & vbTab & cXML.EncloseBool(mvarFilterExcludeExt, "<FilterExcludeExt>", "</FilterExcludeExt>")
                Result.AppendLine(S)

                S = vbTab & vbTab & cXML.EncloseBool(mvarFilterIncludeExt, "<FilterIncludeExt>", "</FilterIncludeExt>")
                Result.AppendLine(S)

                S = vbTab & vbTab & cXML.EncloseBool(mvarDifferential, "<Differential>", "</Differential>")
                Result.AppendLine(S)

                S = vbTab & vbTab & cXML.Enclose(mvarIncludeExt, "<IncludeExt>", "</IncludeExt>")
                Result.AppendLine(S)
                S = vbTab & vbTab & cXML.Enclose(mvarExcludeExt, "<ExcludeExt>", "</ExcludeExt>")
                Result.AppendLine(S)

                S = vbTab & vbTab & cXML.EncloseBool(mvarFilterDate, "<FilterDate>", "</FilterDate>")
                Result.AppendLine(S)

                S = vbTab & vbTab & cXML.EncloseBool(mvarOnlyCopyNewer, "<OnlyCopyNewer>", "</OnlyCopyNewer>")
                Result.AppendLine(S)

                S = vbTab & vbTab & cXML.EncloseDate(mvarAfterDate, "<AfterDate>", "</AfterDate>")
                Result.AppendLine(S)

                S = vbTab & vbTab & cXML.EncloseBool(mvarDoCount, "<DoCount>", "</DoCount>")
                Result.AppendLine(S)

                S = vbTab & vbTab & cXML.EncloseBool(mvarSync, "<Sync>", "</Sync>")
                Result.AppendLine(S)

                S = vbTab & vbTab & cXML.EncloseBool(mvarIgnoreNoBackupYCP, "<IgnoreNoBackupYCP>", "</IgnoreNoBackupYCP>")
                Result.AppendLine(S)

                ' The cFields block goes inside YCOPY2 after the fixed tags, where
                ' cFields.CreateFromXML looks for it when loading.
                Result.AppendLine(cFields.DataAsXML())


                Result.Append(vbTab & "</YCOPY2>")
            Catch ex As Exception
                ' On an exception the partial text built so far is returned, without the closing
                ' YCOPY2 tag.
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
            Return Result.ToString
        End Function


        ''' <summary>
        ''' Returns NewDest with the source's last folder name and a slash appended, unless that
        ''' name already ends the destination.
        ''' </summary>
        Private Function AddSourceToDest(ByVal ParsedSource As String, ByVal NewDest As String) As String
            Dim Result As String

            Result = NewDest

            ' A last part that is empty or contains a colon, such as a drive root, is not
            ' appended, so a source like C:\ copies straight into the destination.
            Dim LastSourceFolder As String = cFile.LastFolder(ParsedSource)
            If LastSourceFolder <> "" And InStr(LastSourceFolder, ":") = 0 Then
                'Add the last part of the path of the source to the destination
                'If the last part of the source folder is the last part of the destination folder then don't add it again
                'This allows a destination to be set with just C:\backups without the source last folder needing to be added, but it also prevent pairs of source-dest being entered as:
                'c:\pictures, c:\backups\pictures
                'C:\music, C:\backups\music
                'allowing quicker copying/editing.

                If LCase(LastSourceFolder) <> LCase(cFile.LastFolder(Result)) Then
                    Result &= cFile.AddSlashIfMissing(LastSourceFolder)
                End If
            End If

            Return Result
        End Function


        ''' <summary>
        ''' used to reload the incldedexclude folders before copying
        ''' </summary>
        Public Sub SetupFilteredFolders()
            ' Cleared every time so that turning FilterExcludeFolders off, or changing the file or
            ' string, leaves nothing from the previous setup.
            cExcludeFolders.Clear()

            If mvarFilterExcludeFolders Then
                ' The exclude file is read first and the typed folder filters are added after it,
                ' so both sources make up one list.
                cExcludeFolders.ReadFolderFile(mvarExcludeFoldersFile)
                cExcludeFolders.AddFolderFilters(mvarExcludeFoldersString)
            End If
        End Sub

        Public Function ExcludeThisFolder(ByVal FullPath As String) As Boolean
            ' A Nothing path is never excluded.
            If FullPath Is Nothing Then Return False

            Try

                ' The function name serves as the result variable and starts as False; each fixed
                ' check below can only set it to True. These Contains tests are case-sensitive, so
                ' only the spellings listed here match.
                If FullPath.Contains("\RECYCLER\") Then ExcludeThisFolder = True
                If FullPath.Contains("\$Recycle.Bin\") Then ExcludeThisFolder = True
                If FullPath.Contains("\RECYCLED\") Then ExcludeThisFolder = True
                If FullPath.Contains("$RECYCLE.BIN") Then ExcludeThisFolder = True
                If FullPath.Contains("System Volume Information") Then ExcludeThisFolder = True
                If FullPath.Contains("AppData\Local\Temp") Then ExcludeThisFolder = True
                If FullPath.Contains("Temporary Internet Files") Then ExcludeThisFolder = True
                If FullPath.Contains("\Cache\") Then ExcludeThisFolder = True
                If FullPath.Contains("\cache\") Then ExcludeThisFolder = True

                ' The user's exclude list is asked only when no fixed folder matched and the
                ' filter is on; it reflects whatever SetupFilteredFolders last loaded.
                If FilterExcludeFolders Then If ExcludeThisFolder = False Then ExcludeThisFolder = cExcludeFolders.ExcludeThisFolder(FullPath)

            Catch ex As Exception
                ' An exception is logged and the result as far as it got is returned, so a failure
                ' partway leaves the folder included unless an earlier check set True.
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try

            Return ExcludeThisFolder
        End Function

        Public Function ExcludeThisExtension(ByVal FullFilename As String) As Boolean
            ' With the exclude filter off no file is excluded by extension.
            If FilterExcludeExt = False Then Return False 'exclude filter not being used

            'use the filter
            If cFile.ExtOnly(FullFilename).Trim = "" Then Return False 'no extension, include
            ' A Contains test on the whole ExcludeExt text, ignoring case, instead of a split
            ' list: an extension matches if it appears anywhere inside that text, so one that is
            ' part of a longer listed extension also counts when both are written in the same
            ' form.
            ExcludeThisExtension = mvarExcludeExt.ToLower.Contains(cFile.ExtOnly(FullFilename).ToLower)
        End Function

        Public Function IncludeThisExtension(ByVal FullFilename As String) As Boolean
            ' With the include filter off every file passes; note the opposite default from
            ' ExcludeThisExtension.
            If FilterIncludeExt = False Then Return True 'include filter not being used

            'use the filter
            If cFile.ExtOnly(FullFilename).Trim = "" Then Return False 'no extension, exclude
            ' Uses the same case-insensitive substring test against the whole IncludeExt text as
            ' ExcludeThisExtension, so a partial match inside a longer listed extension also
            ' includes the file.
            IncludeThisExtension = mvarIncludeExt.ToLower.Contains(cFile.ExtOnly(FullFilename).ToLower)
        End Function
    End Class
End Namespace
