' Copies every source folder of a job into its destination on a background reader thread,
' recursing through subfolders and applying the job's exclusion, extension, date and newer-only
' filters. Files smaller than the configured size are read into an in-memory queue that a second
' worker writes out, while larger files are copied directly. A one-second forms timer ties the two
' together: it starts the writer whenever the queue holds entries and pauses or resumes the reader
' through a shared ManualResetEvent as cache use rises and falls. In differential mode each file
' is also checked against a primary folder, and a zipped restore list is left in each destination
' root. StartCopy begins a run, and StopCopy and PauseUnpause act on it through flags the loops
' poll.
Imports System.ComponentModel
Imports LibLorbetoWin.Globals

Namespace CaldaLor
Public Class clsXcopy

    ''' <summary>
    ''' Ticks once a second while a copy runs; each tick applies pause and cache throttling and
    ''' starts the writer worker when the queue is not empty.
    ''' </summary>
    Private WithEvents T As System.Windows.Forms.Timer  ' timer
    ''' <summary>
    ''' Source currently being read, used in differential mode to find the matching primary and
    ''' destination roots.
    ''' </summary>
    Private CurrentSourceFolder As String = ""

    Public Event Progress(ByVal ProgressString As String)
    Public Event DoingFolder(ByVal Foldername As String)
    Public Event ErrorRpt(ByVal ErrorDetails As String, ByVal Ex As Exception)
    Public Event CopyProgress(ByVal AmountCopied As Long, FileSize As Long)
    Public Event CopyStopped()
    Public Event FinishedCopy()

    ''' <summary>
    ''' The reader walks the folders and fills the cache; the writer drains the cache; both block on
    ''' ResetEvent when their pause flag is set.
    ''' </summary>
    Private WithEvents BGRead As New BackgroundWorker
    Private WithEvents BGWriteBuffer As New BackgroundWorker
    Private ResetEvent As New System.Threading.ManualResetEvent(False)

    ''' <summary>
    ''' True while a WriteBuffer drain is running, so the reader thread and the writer worker never
    ''' drain the queue at the same time.
    ''' </summary>
    Private WritingBuffer As Boolean = False
    Private cJob As clsJob
    Private mvarStopCopy As Boolean
    Private mvarFilesProcessed As Long
    Private mvarFoldersProcessed As Long

    ''' <summary>
    ''' Primary-folder paths gathered for the current source in differential mode, written into the
    ''' restore file and then cleared.
    ''' </summary>
    Private colRecovery As New Collection

    Private RecoveryFile As String

    Private mVarCopyCount As Long

    ''' <summary>
    ''' Sizes in this block count a megabyte as 1,000,000 bytes, matching the divisions applied to
    ''' file sizes further down.
    ''' </summary>
    Private MaxCacheFileSize_MB As Double = 0
    Private CacheMem_MB As Double = 0  ' in MB
    Private RemainingCache_MB As Double = 0
    Private CacheMemLowWater_MB As Double = 0
    ''' <summary>
    ''' Queue of clsFileDetails entries; it is a one-based Collection, so index 1 is the oldest
    ''' entry and writes happen in read order.
    ''' </summary>
    Private colCache As New Collection
    Private CurrentCacheUse_MB As Double = 0
    Private mvarPaused As Boolean
    Private mvarReadingPaused As Boolean
    Private mvarWritingPaused As Boolean
    Private WithEvents cFile As New clsFile

    ''' <summary>
    ''' The timer is created stopped and the worker handlers are attached here, so one instance can
    ''' run several copies in turn.
    ''' </summary>
    Public Sub New()
        T = New System.Windows.Forms.Timer
        T.Stop()
        T.Interval = 1000
        AddHandler BGRead.DoWork, AddressOf BGRead_DoWork
        AddHandler BGRead.RunWorkerCompleted, AddressOf BGRead_Done
        AddHandler BGWriteBuffer.DoWork, AddressOf BGWrite_DoWork
        AddHandler BGWriteBuffer.RunWorkerCompleted, AddressOf BGWrite_Done
    End Sub

    ''' <summary>
    ''' Resets the counters and queues, reloads the cache limits, then starts the timer and the
    ''' reader; the writer is launched only by later timer ticks.
    ''' </summary>
    Public Sub StartCopy(ByVal JobClass As clsJob)
        On Error GoTo ErrorHandler

        Paused = False
        mvarStopCopy = False
        cJob = JobClass

        colRecovery.Clear()
        colCache.Clear()

        mvarFilesProcessed = 0
        mvarFoldersProcessed = 0
        mVarCopyCount = 0

        SetupCache()

        CurrentCacheUse_MB = 0
        RemainingCache_MB = CacheMem_MB

        T.Start()

        BGRead.WorkerSupportsCancellation = True
        BGRead.WorkerReportsProgress = True
        BGRead.RunWorkerAsync()

        ' Puts the event into the signalled state so any pause wait the reader reaches passes
        ' straight through until a tick resets it.
        ResetEvent.Set()

        BGWriteBuffer.WorkerSupportsCancellation = True
        BGWriteBuffer.WorkerReportsProgress = True

        Exit Sub
' Errors are logged and execution resumes at the following statement, so a failure in one step
' does not abort the rest of the start-up.
ErrorHandler:
        cLog.AddAction(Err.Description, Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' With the default 256 MB cache, the low-water mark is 256 × 0.15 = 38.4 MB of remaining
    ''' space.
    ''' </summary>
    Public Sub SetupCache()
        MaxCacheFileSize_MB = cSettings.sGet("MaxCacheFileSizeMB", 0.5)
        CacheMem_MB = cSettings.sGet("MaxCacheMemMB", 256.0)

        ' Caps the in-memory cache at 1000 MB whatever the setting holds.
        If CacheMem_MB > 1000 Then CacheMem_MB = 1000

        CacheMemLowWater_MB = CacheMem_MB * 0.15
    End Sub

    ''' <summary>
    ''' Unpausing restarts the timer and releases waiting threads at once; pausing only sets the
    ''' flags, and the next tick resets the event so the workers block at their next wait point.
    ''' </summary>
    Public Sub PauseUnpause()
        If mvarPaused Then
            T.Start()
            Paused = False
            ResetEvent.Set()
        Else
            Paused = True
        End If
    End Sub


    ''' <summary>
    ''' Runs on the reader thread; once all sources are read it drains what is left of the cache
    ''' itself, so the completion event comes after every queued file is written.
    ''' </summary>
    Private Sub BGRead_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        RunReadJob(CType(sender, BackgroundWorker), e)

        If mvarStopCopy Then
            RaiseEvent CopyStopped()
            ' A stopped run discards the pending restore list instead of writing it.
            colRecovery.Clear()
        Else
            WriteBuffer()
        End If

    End Sub

    ''' <summary>
    ''' Processes the parsed sources one after another; indexing the job by a source yields the
    ''' destination root for that source.
    ''' </summary>
    Private Function RunReadJob(ByVal Worker As BackgroundWorker, ByVal E As System.ComponentModel.DoWorkEventArgs)
        Dim strSource As String

        For Each strSource In cJob.ParsedSources
            RemainingCache_MB = CacheMem_MB - CurrentCacheUse_MB

            CurrentSourceFolder = strSource

            ' Any restore file and zip left in the destination root by an earlier run are erased
            ' before copying starts.
            RecoveryFile = IO.Path.Combine(cJob(strSource), "HowToRestore.txt")
            cFile.EraseFile(RecoveryFile)

            cFile.EraseFile(cFile.FileWithoutExt(RecoveryFile) & ".zip")

            If CopyFolderRecursed(strSource, cJob(strSource)) Then
                RaiseEvent Progress("Reading thread finished for " & strSource)

                ' In differential mode the restore instructions plus every collected primary path
                ' are written as text, zipped beside it, and the text copy is erased only if
                ' zipping succeeded.
                If cJob.Differential Then
                    Dim RecoveryData As New Text.StringBuilder

                    Try
                        RecoveryData.AppendLine("Recovery Instructions:")
                        RecoveryData.AppendLine("Copy the files listed here to the source folder")
                        RecoveryData.AppendLine("Then copy the diff folder over the top")

                        For Each s As String In colRecovery
                            RecoveryData.AppendLine(s)
                        Next

                        cFile.WriteUnicodeForced(RecoveryFile, RecoveryData.ToString)


                        Dim z As New LibLorbeto.clsZipFile
                        If z.Zip(cFile.FileWithoutExt(RecoveryFile) & ".zip", RecoveryFile, cJob(strSource)) Then
                            cFile.EraseFile(RecoveryFile)
                        Else
                            cLog.AddAction("Unable to zip recovery file")
                        End If
                        colRecovery.Clear()
                    Catch ex As Exception
                        cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
                    End Try
                End If
            End If
        Next

        ' Returns True whatever happened; failures surface only through the ErrorRpt and Progress
        ' events and the log.
        Return True
    End Function

    Private Sub BGWrite_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)

        If WritingBuffer Then
            Exit Sub
        End If

        WriteBuffer()

    End Sub
    ''' <summary>
    ''' Raised when the reader's DoWork returns, which on a normal run includes the final drain of
    ''' the cache.
    ''' </summary>
    Private Sub BGRead_Done()
        RaiseEvent FinishedCopy()
    End Sub
    Private Sub BGWrite_Done()

    End Sub

    ''' <summary>
    ''' Sets the flag that the reading and writing loops check, tells the file helper to stop its
    ''' current copy, then halts the timer and releases any paused thread.
    ''' </summary>
    Public Sub StopCopy()
        mvarStopCopy = True
        cFile.StopCopy()
        StopAll()
    End Sub

    Public Function ReadTotalFilesCopied() As Long
        Return mVarCopyCount
    End Function

    Public Function ReadCacheUseMB() As Double
        Return CurrentCacheUse_MB
    End Function

    Public Function ReadMaxCacheMB() As Double
        Return CacheMem_MB
    End Function

    Public Function ReadLoadedCount() As Integer
        Return LoadedCount()
    End Function

    Public ReadOnly Property CopyCount() As Integer
        Get
            Return mVarCopyCount
        End Get
    End Property

    Public ReadOnly Property FilesProcessed() As Long
        Get
            Return mvarFilesProcessed
        End Get
    End Property

    Public ReadOnly Property FoldersProcessed() As Long
        Get
            Return mvarFoldersProcessed
        End Get
    End Property

    ''' <summary>
    ''' Returns True for a finished, excluded or marker-skipped folder and False when stopping, on
    ''' an exception or when any subfolder failed; a failed file inside this folder is reported but
    ''' does not make it return False.
    ''' </summary>
    Private Function CopyFolderRecursed(ByVal SourceFolder As String, ByVal DestFolder As String) As Boolean

        Dim strFolder As String

        Try
            If mvarStopCopy Then
                BGWriteBuffer.CancelAsync()
                Return False
            End If

            If cJob.ExcludeThisFolder(SourceFolder) Then
                CopyFolderRecursed = True
                RaiseEvent DoingFolder(SourceFolder & " - EXCLUDED")
                Return True
            End If

            RaiseEvent DoingFolder(SourceFolder)

            ' A NoBackup.ycp file in a folder skips that folder and all its subfolders unless the
            ' job ignores the marker.
            If cJob.IgnoreNoBackupYCP = False AndAlso cFile.FileExists(IO.Path.Combine(SourceFolder, "NoBackup.ycp")) Then
                RaiseEvent Progress("NoBackup.ycp found ... skipping " & SourceFolder)
                Return True
            End If

            cFile.MkMissingDir(DestFolder)

            Dim FilesInFolder As New LibLorbeto.clsCollection(Of String)

            Dim strFilter As String = ""
            If cJob.FilterIncludeExt Then
                strFilter = cJob.IncludeExt
            Else
                strFilter = "*.*"
            End If

            ' The date filter replaces the plain listing, and excluded extensions are then removed
            ' from whichever list was built.
            If Not cJob.FilterDate Then
                cFile.FillFiles(SourceFolder, strFilter, FilesInFolder)
            Else
                cFile.FillFilesAfterDate(SourceFolder, strFilter, FilesInFolder, cJob.AfterDate)
            End If

            If cJob.FilterExcludeExt Then
                cFile.RemoveFilesMatchingExt(FilesInFolder, cJob.ExcludeExt)
            End If

            If cJob.OnlyCopyNewer Then
                RaiseEvent Progress("Checking " & FilesInFolder.Count & " files in " & SourceFolder)
            Else
                RaiseEvent Progress("Copying " & FilesInFolder.Count & " files in " & SourceFolder)
            End If

            ' Blocks here while reading is paused, either by the user or by cache throttling,
            ' until the event is set again.
            If mvarReadingPaused Then
                ResetEvent.WaitOne(Threading.Timeout.Infinite)
            End If
            cDelay.DoEvents()

            ' A failure inside this folder is reported but the walk continues into subfolders; no
            ' report is made when the failure came from stopping.
            If Not XCopy(FilesInFolder, SourceFolder, DestFolder) Then
                If mvarStopCopy = False Then
                    RaiseEvent ErrorRpt("Error copying one or more files in " & SourceFolder, New Exception("Error copying files"))
                End If
            End If
            FilesInFolder.Clear()

            If mvarStopCopy Then
                StopAll()
                Return False
            End If

            Dim FoldersInFolder As New LibLorbeto.clsCollection(Of String)
            cFile.FillFolders(SourceFolder, FoldersInFolder)

            If FoldersInFolder.Count > 0 Then
                For Each strFolder In FoldersInFolder

                    If mvarReadingPaused Then
                        ResetEvent.WaitOne(Threading.Timeout.Infinite)
                    End If

                    ' Child paths are built by joining strings directly, so the names that
                    ' FillFolders returns must carry any separator that is needed; a failed child
                    ' marks this folder failed but the remaining children are still processed.
                    If CopyFolderRecursed(SourceFolder & strFolder, DestFolder & strFolder) = False Then
                        CopyFolderRecursed = False


                        If Not mvarStopCopy Then
                            RaiseEvent ErrorRpt("Error copying " & strFolder, New Exception("Error copying one or more files. See Tools - Debug - Log for more."))

                        Else
                            StopAll()
                            Return False
                        End If

                    End If

                    mvarFoldersProcessed += 1

                    If mvarStopCopy Then
                        StopAll()
                        Return False
                    End If
                Next

                FoldersInFolder.Clear()
            End If


            CopyFolderRecursed = True
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
            CopyFolderRecursed = False
        End Try

    End Function


    ''' <summary>
    ''' Setting the event frees any thread waiting on a pause so it can see the stop flag and leave
    ''' its loop.
    ''' </summary>
    Private Sub StopAll()
        T.Stop()
        ResetEvent.Set()
        BGRead.CancelAsync()
        BGWriteBuffer.CancelAsync()
    End Sub

    ''' <summary>
    ''' For each file it decides whether to copy, then copies large files at once or queues small
    ''' ones in the cache; it returns False when a direct copy or a content load fails.
    ''' </summary>
    Private Function XCopy(ByRef AllFiles As LibLorbeto.clsCollection(Of String), ByVal SourceFolder As String, ByVal DestFolder As String) As Boolean
        Dim strFile As String
        Dim CopyCB As New clsCopyRequired
        Dim thisFile As clsFileType
        Dim strDestFilename As String

        Dim iDoCopy As Integer
        Dim iDontCopy As Integer

        Dim FileCount As Integer = AllFiles.Count

        XCopy = True

        For Each strFile In AllFiles

            If mvarStopCopy Then
                StopAll()
                Exit Function
            End If

            If mvarReadingPaused Then
                ResetEvent.WaitOne(Threading.Timeout.Infinite)
            End If

            strDestFilename = IO.Path.Combine(DestFolder, strFile)

            CopyCB = New clsCopyRequired
            thisFile = New clsFileType

            Try
                thisFile.ReadFileDetails(IO.Path.Combine(SourceFolder, strFile))
                ' A differential run first compares against the diff destination and, if that
                ' calls for a copy, compares again against the same relative path under the
                ' primary folder.
                CopyCB = IsCopyRequired(thisFile, strDestFilename)

                If cJob.Differential And CopyCB.DoCopy Then
                    Dim PrimaryDestFilename As String = IO.Path.Combine( _
                        IO.Path.Combine(cJob.ParsedDifferentialPrimary(CurrentSourceFolder), Replace(DestFolder, cJob(CurrentSourceFolder), "")), strFile)

                    CopyCB = IsCopyRequired(thisFile, PrimaryDestFilename)

                    Dim bolDontCopyToDest As Boolean
                    If CopyCB.DoCopy Then
                        bolDontCopyToDest = False
                        ' A file that is missing from the primary is sent there instead of to the
                        ' diff folder, its diff copy is erased and the primary folder is created.
                        If cFile.FileExists(PrimaryDestFilename) = False Then
                            ' file does not yet exist in Primary
                            cFile.EraseFile(strDestFilename)
                            strDestFilename = PrimaryDestFilename
                            cFile.MkMissingDir(cFile.PathOnly(strDestFilename))
                        End If
                    Else
                        ' file is up to date in Primary
                        bolDontCopyToDest = True
                    End If

                    If CopyCB.DoCopy Then
                        If bolDontCopyToDest Then
                            ' file exists in Primary but out of date
                            'DIFF version has same DestFullFileName as Primary
                            'don't copy files to diff destination if up-to-date in primary
                            CopyCB.DoCopy = False
                            colRecovery.Add(PrimaryDestFilename)

                            iDoCopy += 1
                            If cFile.FileExists(strDestFilename) Then
                                iDontCopy += 1
                                cFile.EraseFile(strDestFilename)

                            End If
                        End If

                    ElseIf bolDontCopyToDest Then
                        ' remove file from diff
                        iDoCopy += 1
                        iDontCopy += 1
                        cFile.EraseFile(strDestFilename)
                        colRecovery.Add(PrimaryDestFilename)

                    End If

                End If

            Catch ex As Exception
                RaiseEvent Progress("COPY FAILED")
                RaiseEvent ErrorRpt("Error copying " & strDestFilename, ex)
                CopyCB.DoCopy = False
            End Try

            ' Skipped files count as processed but not as copied.
            If CopyCB.DoCopy = False Then
                mvarFilesProcessed += 1
            Else
                ' The threshold is inclusive: with the default 0.5 MB, a 600,000-byte file (0.6)
                ' is copied directly and a 400,000-byte file (0.4) is cached.
                If (thisFile.lFileSize / 1000000) >= MaxCacheFileSize_MB Then
                    RaiseEvent Progress("Copying " & strFile & " [" & CopyCB.Why & "]")
                    Try

                        If Not cFile.CopyFile(thisFile.strFileWithPath, strDestFilename) Then
                            XCopy = False
                            If mvarStopCopy = False Then
                                RaiseEvent Progress("COPY FAILED")
                                RaiseEvent ErrorRpt("Error copying to " & strDestFilename, New Exception("Error copying"))
                            End If
                        End If

                        mvarFilesProcessed += 1
                        mVarCopyCount += 1

                    Catch ex As Exception
                        RaiseEvent Progress("COPY FAILED")
                        RaiseEvent ErrorRpt("Error copying " & strDestFilename, ex)
                        CopyCB.DoCopy = False
                    End Try

                Else
                    Try
                        If thisFile.LoadContent Then


                            ' Only the destination folder is kept with the cached entry. WriteBuffer
                            ' rebuilds the target from that folder and the bare file name.
                            colCache.Add(New clsFileDetails(thisFile, IO.Path.GetDirectoryName(strDestFilename), CopyCB))

                            ' Cache use grows by the file size here and shrinks in WriteBuffer
                            ' when the entry is taken off the queue.
                            CurrentCacheUse_MB += (thisFile.lFileSize / 1000000)
                            RemainingCache_MB = CacheMem_MB - CurrentCacheUse_MB

                            RaiseEvent Progress("Read " & thisFile.strFilenameOnly)
                        Else
                            XCopy = False

                            RaiseEvent Progress("Reading " & strFile & " ... FAILED")
                            RaiseEvent ErrorRpt("Error copying " & thisFile.strFilenameOnly, New Exception("Error copying files"))
                        End If

                    Catch ex As Exception
                        RaiseEvent Progress("Reading " & strFile & " ... FAILED")
                        RaiseEvent ErrorRpt("Error copying " & thisFile.strFilenameOnly, ex)
                    End Try

                End If
            End If

        Next

        ' iDoCopy counts files found current in the primary and iDontCopy counts diff copies
        ' erased because of that.
        If iDontCopy > 0 Or iDoCopy > 0 Then
            RaiseEvent Progress("Found " & iDoCopy & " up-to-date files in Primary. Deleted " & iDontCopy & " files from dest.")
        End If

        cDelay.RegularDoEvents()


    End Function

    ''' <summary>
    ''' One queued write: the loaded source file with its content, the target folder, and the reason
    ''' reported when it is written.
    ''' </summary>
    Private Class clsFileDetails
        Public SourceFile As clsFileType
        Public Destfolder As String
        Public CopyRequired As clsCopyRequired

        Public Sub New(ByRef SourceFileClass As clsFileType, ByVal strDestFolder As String, ByRef CopyReason As clsCopyRequired)
            SourceFile = SourceFileClass
            Destfolder = strDestFolder
            CopyRequired = CopyReason
        End Sub
    End Class

    ''' <summary>
    ''' Result of a copy check; DoCopy stays False unless one of the rules in IsCopyRequired sets
    ''' it.
    ''' </summary>
    Private Class clsCopyRequired
        Public DoCopy As Boolean = False
        Public Why As String = ""
    End Class

    ''' <summary>
    ''' Copies when the destination is missing, when newer-only is off, or when the source is newer;
    ''' with equal modification dates it copies only if the sizes differ, and an older source is
    ''' left alone.
    ''' </summary>
    Private Function IsCopyRequired(ByVal SourceFile As clsFileType, ByVal DestFilename As String) As clsCopyRequired

        IsCopyRequired = New clsCopyRequired

        If cFile.FileExists(DestFilename) = False Then
            IsCopyRequired.DoCopy = True
            IsCopyRequired.Why = "Dest file does not exist"
        Else

            Dim DestFile As New clsFileType
            DestFile.ReadFileDetails(DestFilename)

            If cJob.OnlyCopyNewer = False Then
                IsCopyRequired.DoCopy = True
                IsCopyRequired.Why = "'Only copy newer' is off"
            ElseIf cFile.FirstFileNewer(SourceFile.strFileWithPath, DestFile.strFileWithPath) Then
                IsCopyRequired.DoCopy = True
                IsCopyRequired.Why = "Source file newer"
            ElseIf SourceFile.dFileModDate = DestFile.dFileModDate Then
                If SourceFile.lFileSize <> DestFile.lFileSize Then
                    IsCopyRequired.Why = "File sizes differ"
                    IsCopyRequired.DoCopy = True
                End If
            End If
        End If

        Return IsCopyRequired

    End Function

    ''' <summary>
    ''' The check and set of WritingBuffer share one lock, so a second caller leaves at once instead
    ''' of draining alongside the first.
    ''' </summary>
    Private Sub WriteBuffer()
        Dim FileDetails As clsFileDetails
        Dim Content As clsFileType
        Dim strDestFile As String

        SyncLock colCache
            If WritingBuffer Then
                Exit Sub
            Else
                WritingBuffer = True
            End If
        End SyncLock

        While colCache.Count > 0

            If mvarWritingPaused Then
                ResetEvent.WaitOne(Threading.Timeout.Infinite)
            End If

            Try
                FileDetails = colCache(1)
                Content = FileDetails.SourceFile

                ' The size is subtracted before the write, so a failed write still frees its share
                ' of the cache.
                CurrentCacheUse_MB -= (Content.lFileSize / 1000000)
                RemainingCache_MB = CacheMem_MB - CurrentCacheUse_MB

                colCache.Remove(1)
                strDestFile = IO.Path.Combine(FileDetails.Destfolder, Content.strFilenameOnly)

                ' A failed write is reported, but the file is still counted as processed and
                ' copied.
                Try
                    IO.File.WriteAllBytes(strDestFile, Content.strContent)
                    cFile.SetFileDates(Content.strFileWithPath, strDestFile)
                    RaiseEvent Progress("Wrote " & Content.strFilenameOnly & " [" & FileDetails.CopyRequired.Why & "]")
                Catch ex1 As AccessViolationException
                    RaiseEvent ErrorRpt("ERROR writing " & Content.strFilenameOnly, ex1)
                Catch ex As Exception
                    RaiseEvent ErrorRpt("ERROR writing " & Content.strFilenameOnly, ex)
                End Try

                mvarFilesProcessed += 1
                mVarCopyCount += 1

            Catch ex As Exception
                WritingBuffer = False
                Exit While
            End Try

            If mvarStopCopy Then
                BGWriteBuffer.CancelAsync()
                Exit While
            End If
        End While

        WritingBuffer = False

    End Sub

    ''' <summary>
    ''' Forwards the byte progress of a direct copy from the file helper.
    ''' </summary>
    Private Sub cFile_Progress(ProgressString As String, Count As Long, Total As Long) Handles cFile.Progress
        RaiseEvent CopyProgress(Count, Total)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread; a pause resets the event and stops the timer, which PauseUnpause
    ''' restarts.
    ''' </summary>
    Private Sub T_Tick(sender As Object, e As EventArgs) Handles T.Tick
        If Paused Then
            ResetEvent.Reset()
            T.Stop()
            Exit Sub
        End If

        ' Throttling has hysteresis: with 256 MB, reading pauses below 38.4 MB remaining and
        ' resumes only once more than 256 × 0.45 = 115.2 MB is free.
        If RemainingCache_MB < CacheMemLowWater_MB Then
            If BGRead.IsBusy Then
                mvarReadingPaused = True
                ResetEvent.Reset()
                RaiseEvent Progress("Waiting for writes to catch up")
            End If
        ElseIf mvarReadingPaused Then
            If RemainingCache_MB > (ReadMaxCacheMB() * 0.45) Then
                mvarReadingPaused = False
                ResetEvent.Set()
            End If
        End If

        ' The writer is restarted on any tick that finds queued files and an idle worker, so
        ' draining goes on while the reader keeps filling the queue.
        If LoadedCount() > 0 Then
            If (Not BGWriteBuffer.IsBusy) Then
                BGWriteBuffer.RunWorkerAsync()
            End If
        End If

    End Sub

    Private Function LoadedCount() As Integer
        Return colCache.Count
    End Function

    ''' <summary>
    ''' Setting Paused sets the overall, reading and writing flags together.
    ''' </summary>
    Public Property Paused() As Boolean
        Get
            Return mvarPaused
        End Get
        Set(ByVal value As Boolean)
            mvarPaused = value
            mvarReadingPaused = value
            mvarWritingPaused = value
        End Set
    End Property

    ''' <summary>
    ''' Can be True while Paused is False, when the timer has paused reading to let writes catch up.
    ''' </summary>
    Public ReadOnly Property ReadingPaused() As Boolean
        Get
            Return mvarReadingPaused
        End Get
    End Property
    Public ReadOnly Property WritingPaused() As Boolean
        Get
            Return mvarWritingPaused
        End Get
    End Property

End Class
End Namespace
