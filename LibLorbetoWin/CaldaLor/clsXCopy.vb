' Copies each source folder of a job to its destination through a read stage and a write stage
' that share an in-memory cache. A background reading worker walks every source folder recursively
' and decides per file whether a copy is needed. It copies large files straight away and loads
' smaller ones into the cache. A one-second Windows Forms timer starts the writing worker whenever
' the cache holds entries, and it throttles the reader through a shared ManualResetEvent when free
' cache runs low. StartCopy must be called first. When reading ends, the reading thread drains the
' rest of the cache itself before FinishedCopy is raised.
Imports System.ComponentModel
Imports System.IO
Imports System.Threading
Imports LibLorbeto
Imports LibLorbetoWin.Globals

Namespace CaldaLor
''' <summary>
''' Events are raised on whichever thread does the work (the reading worker, the writing worker or
''' the timer), so handlers that touch UI have to marshal their calls themselves.
''' </summary>
Public Class clsXcopy

    ''' <summary>
    ''' Stays stopped until StartCopy. StopAll and a paused tick stop it again, and PauseUnpause
    ''' restarts it.
    ''' </summary>
    Private WithEvents T As System.Windows.Forms.Timer

    ''' <summary>
    ''' The top-level source being read. FailsFolderExcludePatterns strips it from folder paths, and
    ''' XCopy uses it to look up the differential primary root and the destination root.
    ''' </summary>
    Private CurrentSourceFolder As String = ""

    Public Event Progress(ProgressString As String)
    Public Event DoingFolder(Foldername As String)

    Public Event ErrorRpt(ErrorDetails As String, Ex As Exception)
    Public Event CopyProgress(AmountCopied As Long, FileSize As Long)
    Public Event CopyStopped()
    Public Event FinishedCopy()

    Private WithEvents BGRead As New BackgroundWorker
    Private WithEvents BGWriteBuffer As New BackgroundWorker

    ''' <summary>
    ''' A single gate shared by every pause: Set releases all WaitOne callers, and Reset makes the
    ''' next WaitOne on the reader or writer block until something sets it again.
    ''' </summary>
    Private ResetEvent As New System.Threading.ManualResetEvent(False)

    ''' <summary>
    ''' True while some thread is inside WriteBuffer's drain loop. WriteBuffer claims it under
    ''' CacheLock, so a tick-started writer and the reader's final drain never both drain colCache.
    ''' </summary>
    Private WritingBuffer As Boolean = False

    Private cJob As clsJob
    Private mvarStopCopy As Boolean
    Private mvarFilesProcessed As Long  'Total files copied
    Private mvarFoldersProcessed As Long    'Total folders copied
    ''' <summary>
    ''' Primary-drive paths that the current differential source folder needs for a restore. It is
    ''' cleared at the start of each source folder and after its recovery note is written.
    ''' </summary>
    Private colRecovery As New Collection
    Private RecoveryFile As String

    ''' <summary>
    ''' Counts only files actually written or copied, while mvarFilesProcessed also counts files
    ''' skipped as up to date.
    ''' </summary>
    Private mVarCopyCount As Long   'Total files COPIED for this drive

    ''' <summary>
    ''' All cache sizes are in units of 1,000,000 bytes, because file sizes are divided by 1000000
    ''' wherever they are added or compared.
    ''' </summary>
    Private MaxCacheFileSize_MB As Double = 0
    Private CacheMem_MB As Double = 0   'Max cache memory
    Private RemainingCache_MB As Double = 0 'Amount of memory available
    Private CacheMemLowWater_MB As Double = 0   'Low water mark - when we start filling cache again

    ''' <summary>
    ''' A 1-based VB Collection of clsFileDetails in read order. WriteBuffer always takes item 1, so
    ''' cached files are written first-in, first-out.
    ''' </summary>
    Private colCache As New Collection  'In Memory
    Private CacheLock As New Object     'Guards colCache, the cache counters and the WritingBuffer check
    Private CurrentCacheUse_MB As Double = 0   'How much memory we are currently using

    ''' <summary>
    ''' One cached file: the loaded source (its bytes are in SourceFile.strContent), the destination
    ''' folder, and the copy reason that WriteBuffer reports when it writes the file.
    ''' </summary>
    Private Class clsFileDetails
        Public SourceFile As clsFileType
        Public Destfolder As String
        Public CopyRequired As clsCopyRequired
        Sub New(ByRef SourceFileClass As clsFileType, strDestFolder As String, ByRef CopyReason As clsCopyRequired)
            SourceFile = SourceFileClass
            Destfolder = strDestFolder
            CopyRequired = CopyReason
        End Sub

    End Class
    ''' <summary>
    ''' The result of IsCopyRequired. DoCopy starts False, so any case that no branch sets means the
    ''' file is skipped.
    ''' </summary>
    Private Class clsCopyRequired
        Public DoCopy As Boolean = False
        Public Why As String = ""
    End Class

    Private mvarPaused As Boolean
    Private mvarReadingPaused As Boolean
    Private mvarWritingPaused As Boolean

    ''' <summary>
    ''' The setter sets all three flags together. T_Tick changes only mvarReadingPaused when it
    ''' throttles or releases reading.
    ''' </summary>
    Public Property Paused As Boolean
        Get
            Paused = mvarPaused
        End Get
        Set(value As Boolean)
            mvarPaused = value
            mvarReadingPaused = value
            mvarWritingPaused = value
        End Set
    End Property

    Private Function LoadedCount() As Integer
        LoadedCount = colCache.Count
    End Function

    Public ReadOnly Property ReadingPaused As Boolean
        Get
            ReadingPaused = mvarReadingPaused
        End Get
    End Property

    Public ReadOnly Property WritingPaused As Boolean
        Get
            WritingPaused = mvarWritingPaused
        End Get
    End Property

    ''' <summary>
    ''' File helper whose Warning events are relayed as ErrorRpt and whose Progress events are
    ''' relayed as CopyProgress.
    ''' </summary>
    Private WithEvents cFile As New clsFile

    Private Sub FileWarning(Message As String)
        RaiseEvent ErrorRpt(Message, New Exception(Message))
    End Sub

    ''' <summary>
    ''' The DoWork and completion handlers are attached once here with AddHandler, not with Handles,
    ''' so each fires once per run.
    ''' </summary>
    Sub New()
        'Timer for updating progress periodically
        T = New System.Windows.Forms.Timer
        T.Stop()
        T.Interval = 1000
        AddHandler cFile.Warning, AddressOf FileWarning
        AddHandler BGRead.DoWork, AddressOf BGRead_DoWork
        AddHandler BGRead.RunWorkerCompleted,
            Sub()
                BGRead_Done()
            End Sub
        AddHandler BGWriteBuffer.DoWork, AddressOf BGWrite_DoWork
        AddHandler BGWriteBuffer.RunWorkerCompleted,
            Sub()
                BGWrite_Done()
            End Sub
    End Sub

    ''' <summary>
    ''' Resets all per-job state, reads the cache limits, then starts the timer and the reading
    ''' worker. RunWorkerAsync throws InvalidOperationException if the reading worker is still busy
    ''' from a previous job. The writing worker is not started here; the first tick that finds
    ''' cached files starts it.
    ''' </summary>
    Sub StartCopy(JobClass As clsJob)
        Paused = False
        mvarStopCopy = False

        cJob = JobClass
        colRecovery.Clear()
        colCache.Clear()

        mvarFilesProcessed = 0
        mvarFoldersProcessed = 0

        'Reset count of total files copied in this job
        mVarCopyCount = 0

        SetupCache()

        CurrentCacheUse_MB = 0
        ' The cache was just emptied, so all of it is free.
        RemainingCache_MB = CacheMem_MB

        'Start the timer that updates progress
        T.Start()

        'Run a thread to go through the source drive, reading in files from the primary drive and cacheing them
        BGRead.WorkerSupportsCancellation = True
        BGRead.WorkerReportsProgress = True
        ' The reader may already be running when the event is set below. It only waits on the
        ' event when mvarReadingPaused is True, and Paused = False has cleared that flag.
        BGRead.RunWorkerAsync()
        'Make sure we're not blocked
        ResetEvent.Set()

        'Write to the destination drive. NOTE: Don't include progress reporting yet, don't want this going into the queue as well
        BGWriteBuffer.WorkerSupportsCancellation = True
        BGWriteBuffer.WorkerReportsProgress = True

        Exit Sub
        On Error GoTo tryagain
        Exit Sub
tryagain:
        cLog.AddAction(Err.Description, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Defaults are 0.5 MB for the direct-copy threshold and 256 MB of cache, capped at 1000.
    ''' Example: 256 gives a low-water mark of 256 × 0.15 = 38.4 MB free.
    ''' </summary>
    Sub SetupCache()
        'Max memory cache
        MaxCacheFileSize_MB = cSettings.sGet("MaxCacheFileSizeMB", 0.5)
        CacheMem_MB = cSettings.sGet("MaxCacheMemMB", 256)
        If CacheMem_MB > 1000 Then CacheMem_MB = 1000
        CacheMemLowWater_MB = CacheMem_MB * 0.15
    End Sub

    ''' <summary>
    ''' Pausing only sets the flags. The event is reset at the next tick, and until then a WaitOne
    ''' call can still pass straight through. Unpausing restarts the timer and sets the event so
    ''' blocked workers resume.
    ''' </summary>
    Sub PauseUnpause()

        If mvarPaused Then
            'Allow timer to unpause
            T.Start()
            Paused = False
            ResetEvent.Set()
        Else
            Paused = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on the reading worker's thread. When WriteBuffer finds another writer active, it
    ''' returns at once with WritingBuffer still True, so the loop sleeps 100 ms and retries. It
    ''' exits only after this thread has drained the cache itself.
    ''' </summary>
    Private Sub BGRead_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        'Read files
        RunReadJob(CType(sender, BackgroundWorker), e)

        If mvarStopCopy Then
            RaiseEvent CopyStopped()
            colRecovery.Clear()
        Else
            ' After the last folder, the reading thread drains what is left in the cache itself
            ' instead of waiting for a tick. FinishedCopy is raised only after this returns.
            ' A writer started by a tick is waited for first.
            Do
                WriteBuffer()
                If Not WritingBuffer Then Exit Do
                Thread.Sleep(100)
            Loop
        End If
    End Sub

    ''' <summary>
    ''' For each parsed source, cJob(srcDir) gives its destination. Old recovery files are erased
    ''' there first, then the folder tree is copied. In differential mode a successful tree also
    ''' gets a recovery note listing colRecovery, which is zipped, and the text copy is erased if
    ''' the zip succeeds. The result is always True; failures surface only through events and the
    ''' log.
    ''' </summary>
    Private Function RunReadJob(Worker As BackgroundWorker, E As System.ComponentModel.DoWorkEventArgs)

        For Each srcDir In cJob.ParsedSources
            'Clear existing recovery collection
            colRecovery.Clear()

            ' The cache may still hold files from the previous source, so free space is recomputed
            ' from current use rather than reset to the full limit.
            RemainingCache_MB = CacheMem_MB - CurrentCacheUse_MB

            CurrentSourceFolder = srcDir

            RecoveryFile = Path.Combine(cJob(srcDir), "HowToRestore.txt")
            cFile.EraseFile(RecoveryFile)
            cFile.EraseFile(cFile.FileWithoutExt(RecoveryFile) & ".zip")

            ' A False result (stop or error) skips the recovery note for this source. After a
            ' stop, every later source returns False at once from the stop check.
            If CopyFolderRecursed(srcDir, cJob(srcDir)) Then
                RaiseEvent Progress("Reading thread finished for " & srcDir)

                'Save any recovery info for this folder
                If cJob.Differential Then
                    Dim strB As New System.Text.StringBuilder
                    Try
                        strB.AppendLine("Recovery Instructions:")
                        strB.AppendLine("Copy the files listed here to the source folder")
                        strB.AppendLine("Then copy the diff folder over the top")
                        For Each s In colRecovery
                            strB.AppendLine(s)
                        Next
                        cFile.WriteUnicodeForced(RecoveryFile, strB.ToString)
                        If New LibLorbeto.SJZip.clsZipFile().Zip(cFile.FileWithoutExt(RecoveryFile) & ".zip", RecoveryFile, cJob(srcDir)) Then
                            cFile.EraseFile(RecoveryFile)
                        Else
                            'Unable to zip - leave file on source drive (unable to copy it to primary or diff drive)
                            cLog.AddAction("Unable to zip recovery file")
                        End If
                        colRecovery.Clear()
                    Catch ex As Exception
                        cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
                    End Try
                End If
            End If

        Next

        RunReadJob = True   'no error
    End Function

    ''' <summary>
    ''' Started by T_Tick on the writing worker. WriteBuffer re-checks WritingBuffer under the lock,
    ''' so the test here only avoids an unneeded call.
    ''' </summary>
    Private Sub BGWrite_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        'Write files to the destination drive
        If WritingBuffer Then
            'NOP - still writing from a previous cycle of the timer
        Else
            WriteBuffer()
        End If
    End Sub

    ''' <summary>
    ''' RunWorkerCompleted fires after DoWork returns, including after a stop, so FinishedCopy
    ''' follows CopyStopped in that case.
    ''' </summary>
    Private Sub BGRead_Done()
        RaiseEvent FinishedCopy()
    End Sub

    Private Sub BGWrite_Done()
    End Sub

    ''' <summary>
    ''' The flag is set before StopAll so that any worker released from WaitOne sees it and leaves
    ''' its loop.
    ''' </summary>
    Sub StopCopy()
        mvarStopCopy = True
        cFile.StopCopy()
        StopAll()
    End Sub

    Function ReadTotalFilesCopied() As Long
        'Total files COPIED for this drive
        ReadTotalFilesCopied = mVarCopyCount
    End Function

    Function ReadCacheUseMB() As Double
        ReadCacheUseMB = CurrentCacheUse_MB
    End Function

    Function ReadMaxCacheMB() As Double
        ReadMaxCacheMB = CacheMem_MB
    End Function

    Function ReadLoadedCount() As Integer
        ReadLoadedCount = LoadedCount()
    End Function

    Public ReadOnly Property CopyCount As Integer
        Get
            CopyCount = mVarCopyCount
        End Get
    End Property

    Public ReadOnly Property FilesProcessed As Long
        Get
            FilesProcessed = mvarFilesProcessed
        End Get
    End Property

    Public ReadOnly Property FoldersProcessed As Long
        Get
            FoldersProcessed = mvarFoldersProcessed
        End Get
    End Property

    ''' <summary>
    ''' Checks run in this order: stop flag, exclusion list, exclusion patterns, NoBackup.ycp
    ''' marker, then it creates the destination, lists and filters files, copies them, and recurses
    ''' into subfolders. Excluded and marked folders return True, so they count as success.
    ''' Subfolder paths are joined by plain concatenation, not Path.Combine. Exceptions, including
    ''' those rethrown by FailsFolderExcludePatterns, are reported and turn into False.
    ''' </summary>
    Private Function CopyFolderRecursed(SourceFolder As String, DestFolder As String) As Boolean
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
            If FailsFolderExcludePatterns(SourceFolder, cJob.ExcludeFoldersStartingWith) Then
                CopyFolderRecursed = True
                RaiseEvent DoingFolder(SourceFolder & " - EXCLUDED by PATTERN")
                Return True
            End If
            RaiseEvent DoingFolder(SourceFolder)

            'If the folder contains a NoBackup.ycp file - don't copy
            If Not cJob.IgnoreNoBackupYCP Then
                If cFile.FileExists(Path.Combine(SourceFolder, "NoBackup.ycp")) Then
                    RaiseEvent Progress("NoBackup.ycp found ... skipping " & SourceFolder)
                    Return True
                End If
            End If

            'Make destination directory
            cFile.MkMissingDir(DestFolder)
            ' Filter order: choose the include-extension pattern or *.*, optionally list only
            ' files after AfterDate, then remove excluded extensions.
            Dim FilesInFolder As New clsCollection(Of String)
            Dim strCriteria As String
            If cJob.FilterIncludeExt Then
                strCriteria = cJob.IncludeExt
            Else
                strCriteria = "*.*"
            End If
            If Not cJob.FilterDate Then
                cFile.FillFiles(SourceFolder, strCriteria, FilesInFolder)
            Else
                cFile.FillFilesAfterDate(SourceFolder, strCriteria, FilesInFolder, cJob.AfterDate)
            End If
            If cJob.FilterExcludeExt Then
                cFile.RemoveFilesMatchingExt(FilesInFolder, cJob.ExcludeExt)
            End If
            If cJob.OnlyCopyNewer Then
                RaiseEvent Progress("Checking " & FilesInFolder.Count() & " files in " & SourceFolder)
            Else
                RaiseEvent Progress("Copying " & FilesInFolder.Count() & " files in " & SourceFolder)
            End If
            ' Blocks here if T_Tick has throttled reading because the cache is nearly full.
            If mvarReadingPaused Then
                'Will be unpaused by timer on writes to buffer.
                ResetEvent.WaitOne(Timeout.Infinite)
            End If
            cDelay.DoEvents()
            If Not XCopy(FilesInFolder, SourceFolder, DestFolder) Then
                If Not mvarStopCopy Then
                    RaiseEvent ErrorRpt("Error copying one or more files in " & SourceFolder, New Exception("Error copying files"))
                End If
            End If

            FilesInFolder.Clear()

            If mvarStopCopy Then
                StopAll()
                Return False
            End If

            ' Set before recursing so that one failing subfolder marks the result False while its
            ' siblings are still processed.
            CopyFolderRecursed = True
            Dim FoldersInFolder As New clsCollection(Of String)
            cFile.FillFolders(SourceFolder, FoldersInFolder)
            If FoldersInFolder.Count() > 0 Then
                For Each foldname In FoldersInFolder
                    If mvarReadingPaused Then
                        'Will be unpaused by timer on writes to buffer.
                        ResetEvent.WaitOne(Timeout.Infinite)
                    End If
                    ' A failure in one subfolder is reported and the loop goes on unless the stop
                    ' flag is set.
                    If Not CopyFolderRecursed(SourceFolder & foldname, DestFolder & foldname) Then
                        CopyFolderRecursed = False
                        If Not mvarStopCopy Then
                            RaiseEvent ErrorRpt("Error copying " & foldname, New Exception("Error copying one or more files."))
                        Else
                            StopAll()
                            Return False
                        End If
                    End If
                    ' Counts every subfolder attempted, including excluded and failed ones.
                    ' Top-level sources are not counted.
                    mvarFoldersProcessed = mvarFoldersProcessed + 1
                    If mvarStopCopy Then
                        StopAll()
                        Return False
                    End If
                Next
                FoldersInFolder.Clear()
            End If
            Return CopyFolderRecursed
        Catch ex As Exception
            RaiseEvent ErrorRpt("Error copying one or more files in " & SourceFolder, ex)
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Bracket filters test the first character of the folder path after the current source prefix
    ''' is removed. Plain filters test the start of the full path, ignoring case. Example: source
    ''' "D:\Data\" and folder "D:\Data\Music\" give "Music\", and "M" (77) falls within [A-M]
    ''' (65–77), so the folder is excluded. The source itself leaves an empty remainder and is never
    ''' excluded by pattern.
    ''' </summary>
    Private Function FailsFolderExcludePatterns(Folder As String, strFilters As String) As Boolean
        'Filters are terminated by ; and are case ignored
        'True if matches an exclusion pattern
        Try
            If Folder.Trim.Length = 0 Then Return False
            Dim strTest As String = Replace(Folder, CurrentSourceFolder, "")
            If strTest.Length = 0 Then Return False
            ' Empty entries are dropped, so "a;;b;" gives two filters, and an empty filter string
            ' matches nothing.
            Dim arrFilters() As String = strFilters.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim Failed As Boolean = False
            For Each strFilter In arrFilters
                If strFilter.StartsWith("[") Then
                    'E.g. [A-J]
                    If strFilter.Substring(2, 1) <> "-" Then Throw New Exception("Invalid filter - use format [A-Z]")
                    Dim Char1 As String = strFilter.Substring(1, 1).ToUpper
                    Dim Char2 As String = strFilter.Substring(3, 1).ToUpper
                    If Not (Asc(Char1) >= 48 And Asc(Char1) <= 57) AndAlso
                            Not (Asc(Char1) >= 65 And Asc(Char1) <= 90) Then Throw New Exception("Invalid filter (First letter is not alphanumeric)")
                    If Not (Asc(Char2) >= 48 And Asc(Char2) <= 57) AndAlso
                            Not (Asc(Char2) >= 65 And Asc(Char2) <= 90) Then Throw New Exception("Invalid filter (Second letter is not alphanumeric)")
                    If Asc(Char2) <= Asc(Char1) Then Throw New Exception("Invalid filter (second letter must be greater than first)")

                    If Asc(strTest.Substring(0, 1).ToUpper) >= Asc(Char1) And
                        Asc(strTest.Substring(0, 1).ToUpper) <= Asc(Char2) Then
                        'Match
                        Failed = True
                        Exit For
                    End If
                Else
                    'May be multiple filters
                    If Folder.ToLower.StartsWith(strFilter.ToLower) Then
                        Failed = True
                        Exit For
                    End If
                End If
            Next
            Return Failed
        Catch ex As Exception
            RaiseEvent ErrorRpt("Error copying one or more files in " & Folder, ex)
            ' The original exception is reported via ErrorRpt and then replaced, so the caller's
            ' Catch sees only the parse message.
            Throw New Exception("Error parsing " & strFilters)
        End Try

    End Function

    ''' <summary>
    ''' Stopping the timer prevents new writer runs, and setting the event wakes any blocked worker.
    ''' The DoWork handlers here never read CancellationPending, so the workers actually end through
    ''' the mvarStopCopy checks.
    ''' </summary>
    Private Sub StopAll()
        T.Stop()

        ResetEvent.Set()
        BGRead.CancelAsync()
        BGWriteBuffer.CancelAsync()
    End Sub

    ''' <summary>
    ''' For each file, decides whether a copy is needed, copies files at or above the threshold
    ''' directly on the reading thread, and loads smaller ones into the cache for WriteBuffer. Any
    ''' failed direct copy or load makes the result False, but later files are still processed. On a
    ''' stop it exits early, and the caller checks the stop flag separately.
    ''' </summary>
    Private Function XCopy(AllFiles As clsCollection(Of String), SourceFolder As String, DestFolder As String) As Boolean
        'Returns false on error
        XCopy = True

        Dim F As clsFileType
        Dim DestFilename As String
        Dim cDetails As clsFileDetails

        Dim CurrentFileNumber As Integer = 0
        Dim UpToDate As Integer = 0
        Dim FilesDeleted As Integer = 0
        Dim TotalFiles As Integer = AllFiles.Count

        For Each SourceFilenameOnly In AllFiles
            If mvarStopCopy Then
                StopAll()
                Exit Function
            End If
            If mvarReadingPaused Then
                'Will be unpaused by timer on writes to buffer.
                ResetEvent.WaitOne(Timeout.Infinite)
            End If
            DestFilename = Path.Combine(DestFolder, SourceFilenameOnly)
            Dim CopyReason As New clsCopyRequired
            F = New clsFileType
            Try
                F.ReadFileDetails(Path.Combine(SourceFolder, SourceFilenameOnly))

                CopyReason = IsCopyRequired(F, DestFilename)
                ' Differential mode compares against the primary copy, located at the primary root
                ' for this source plus the destination path relative to its root.
                ' PrimaryFileSystemBad is True exactly when that primary copy is already current.
                If cJob.Differential And CopyReason.DoCopy Then
                    Dim DiffSourceFile As String = Path.Combine(Path.Combine(cJob.ParsedDifferentialPrimary(CurrentSourceFolder),
                                                                              Replace(DestFolder, cJob(CurrentSourceFolder), "")),
                                                                                    SourceFilenameOnly)
                    Dim PrimaryFileSystemBad As Boolean = False
                    CopyReason = IsCopyRequired(F, DiffSourceFile) 'Use src file since DiffSourceFile may be purged by 'not recently changed job'
                    If CopyReason.DoCopy Then
                        'Compare to primary file
                        PrimaryFileSystemBad = False
                        ' When the primary copy is missing, the secondary copy is erased and the
                        ' write is redirected to the primary path, creating its folder first.
                        If Not cFile.FileExists(DiffSourceFile) Then
                            'Not in Primary - copy needed to both Primary (diff) and Secondary (as normal)
                            cFile.EraseFile(DestFilename)
                            DestFilename = DiffSourceFile
                            cFile.MkMissingDir(cFile.PathOnly(DestFilename))


                        End If
                    Else
                        'Same as the primary file
                        PrimaryFileSystemBad = True
                    End If
                    If CopyReason.DoCopy Then
                        If PrimaryFileSystemBad Then
                            'Need copy to secondary drive
                            CopyReason.DoCopy = False
                            colRecovery.Add(DiffSourceFile)
                            UpToDate = UpToDate + 1
                            If cFile.FileExists(DestFilename) Then
                                FilesDeleted = FilesDeleted + 1
                                cFile.EraseFile(DestFilename)
                            End If
                        Else
                            'Copy both
                        End If
                    Else
                        'File is the same as on primary
                        If PrimaryFileSystemBad Then
                            'Need to erase from secondary drive
                            UpToDate = UpToDate + 1
                            FilesDeleted = FilesDeleted + 1
                            cFile.EraseFile(DestFilename)
                            colRecovery.Add(DiffSourceFile)
                        Else
                            'File is the same on both drives
                        End If
                    End If
                End If
            Catch ex As Exception
                RaiseEvent Progress("COPY FAILED")
                RaiseEvent ErrorRpt("Error copying " & DestFilename, ex)
                CopyReason.DoCopy = False
            End Try

            ' Skipped files, and files whose details failed to read, count as processed but not as
            ' copied.
            If CopyReason.DoCopy = False Then
                'NOP
                Interlocked.Increment(mvarFilesProcessed)
            Else        'Copy file
                ' Example with the default 0.5: a 500,000-byte file (0.5 MB) is copied directly,
                ' while a 400,000-byte file is loaded into the cache.
                If F.lFileSize / 1000000 >= MaxCacheFileSize_MB Then
                    'File is larger than cache size - copy directly to primary
                    RaiseEvent Progress("Copying " & SourceFilenameOnly & " [" & CopyReason.Why & "]")
                    Try
                        If Not cFile.CopyFile(F.strFileWithPath, DestFilename) Then
                            XCopy = False
                            If Not mvarStopCopy Then
                                RaiseEvent Progress("COPY FAILED")
                                RaiseEvent ErrorRpt("Error copying to " & DestFilename, New Exception("Error copying"))
                            End If
                        End If
                        Interlocked.Increment(mvarFilesProcessed)
                        Interlocked.Increment(mVarCopyCount)

                    Catch ex As Exception
                        RaiseEvent Progress("COPY FAILED")
                        RaiseEvent ErrorRpt("Error copying " & DestFilename, ex)
                        CopyReason.DoCopy = False
                    End Try
                Else
                    'Load into memory
                    Try
                        If F.LoadContent = True Then
                            cDetails = New clsFileDetails(F, cFile.PathOnly(DestFilename), CopyReason)
                            ' Nothing here checks the cache limit, so use can exceed CacheMem_MB
                            ' between ticks. Only T_Tick throttles reading.
                            SyncLock CacheLock
                                colCache.Add(cDetails)

                                CurrentCacheUse_MB += F.lFileSize / 1000000
                                RemainingCache_MB = CacheMem_MB - CurrentCacheUse_MB
                            End SyncLock
                            RaiseEvent Progress("Read " & F.strFilenameOnly)
                        Else
                            XCopy = False
                            RaiseEvent Progress("Reading " & SourceFilenameOnly & " ... FAILED")
                            RaiseEvent ErrorRpt("Error copying " & F.strFilenameOnly, New Exception("Error copying files"))
                        End If

                    Catch ex As Exception
                        RaiseEvent Progress("Reading " & SourceFilenameOnly & " ... FAILED")
                        RaiseEvent ErrorRpt("Error copying " & F.strFilenameOnly, ex)
                    End Try

                End If
            End If

        Next
        ' One summary per folder, given only when the differential branch skipped or deleted
        ' anything.
        If UpToDate > 0 Or FilesDeleted > 0 Then
            RaiseEvent Progress("Found " & UpToDate & " up-to-date files in Primary. Deleted " & FilesDeleted & " files from dest.")
        End If

        cDelay.RegularDoEvents()
    End Function

    ''' <summary>
    ''' Copy when the destination is missing, when Only copy newer is off, or when the source is
    ''' newer. Also copy when both files have the same modification date but different sizes, for
    ''' example 1,024 vs 2,048 bytes. A newer destination, or an equal date and size, leaves DoCopy
    ''' False.
    ''' </summary>
    Private Function IsCopyRequired(SourceFile As clsFileType, DestFilename As String) As clsCopyRequired
        Dim CopyReq As New clsCopyRequired
        If Not cFile.FileExists(DestFilename) Then
            CopyReq.DoCopy = True
            CopyReq.Why = "Dest file does not exist"
        Else
            'Dest file exists
            Dim DestFile As New clsFileType
            DestFile.ReadFileDetails(DestFilename)
            If Not cJob.OnlyCopyNewer Then
                CopyReq.DoCopy = True
                CopyReq.Why = "'Only copy newer' is off"
            ElseIf cFile.FirstFileNewer(SourceFile.strFileWithPath, DestFile.strFileWithPath) Then
                CopyReq.DoCopy = True
                CopyReq.Why = "Source file newer"
            ElseIf SourceFile.dFileModDate = DestFile.dFileModDate And SourceFile.lFileSize <> DestFile.lFileSize Then
                CopyReq.Why = "File sizes differ"
                CopyReq.DoCopy = True
            End If
        End If
        IsCopyRequired = CopyReq
    End Function

    ''' <summary>
    ''' Claims the writer role under CacheLock, so a second caller returns at once. The owner then
    ''' removes the oldest entry under the lock, releases its cache share, and writes the bytes
    ''' outside the lock so the reader can keep adding entries meanwhile.
    ''' </summary>
    Private Sub WriteBuffer()
        'Only work on this if not already writing the buffer (since timer could have triggered a copy during a slow write
        Dim AlreadyWriting As Boolean
        SyncLock CacheLock
            AlreadyWriting = WritingBuffer
            WritingBuffer = True
        End SyncLock
        If AlreadyWriting Then

        Else
            WritingBuffer = True

            While colCache.Count > 0
                If mvarWritingPaused Then
                    'Will be unpaused by timer after reads complete
                    ResetEvent.WaitOne(Timeout.Infinite)
                End If
                Try
                    Dim strData As clsFileDetails
                    Dim strSourceFile As clsFileType
                    Dim strDestfolder As String
                    SyncLock CacheLock
                        strData = colCache(1)
                        strSourceFile = strData.SourceFile
                        strDestfolder = strData.Destfolder

                        ' Memory is accounted as freed before the write, so the next tick can
                        ' release a throttled reader sooner.
                        CurrentCacheUse_MB -= strSourceFile.lFileSize / 1000000
                        RemainingCache_MB = CacheMem_MB - CurrentCacheUse_MB


                        colCache.Remove(1)
                    End SyncLock
                    Dim strDestFile As String = Path.Combine(strDestfolder, strSourceFile.strFilenameOnly)
                    ' A failed write is reported, but the counters below still increase because
                    ' they follow this inner Try.
                    Try
                        File.WriteAllBytes(cFile.FixLongPath(strDestFile), strSourceFile.strContent)
                        cFile.SetFileDates(strSourceFile.strFileWithPath, strDestFile)
                        RaiseEvent Progress("Wrote " & strSourceFile.strFilenameOnly & " [" & strData.CopyRequired.Why & "]")
                    Catch ex As AccessViolationException
                        RaiseEvent ErrorRpt("ERROR writing " & strSourceFile.strFilenameOnly, ex)
                    Catch ex As Exception
                        RaiseEvent ErrorRpt("ERROR writing " & strSourceFile.strFilenameOnly, ex)
                    End Try


                    Interlocked.Increment(mvarFilesProcessed)

                    Interlocked.Increment(mVarCopyCount)

                Catch ex As Exception
                    'Probably a memory error.
                    'wait for next timer event
                    WritingBuffer = False
                    Exit While
                End Try

                ' Checked after each file, so a stop lets the current write finish.
                If mvarStopCopy Then
                    BGWriteBuffer.CancelAsync()
                    Exit While
                End If
            End While
            WritingBuffer = False
        End If
    End Sub

    Private Sub cFile_Progress(ProgressString As String, Count As Long, Total As Long) Handles cFile.Progress
        RaiseEvent CopyProgress(Count, Total)
    End Sub

    ''' <summary>
    ''' Runs every 1000 ms. A pause resets the event and stops the timer until PauseUnpause.
    ''' Otherwise it throttles or releases reading from the free cache, then starts the writer if
    ''' files are waiting. Example with 256 MB: reading pauses when free space falls below 38.4 MB
    ''' and resumes once it rises above 256 × 0.45 = 115.2 MB.
    ''' </summary>
    Private Sub T_Tick(sender As Object, e As System.EventArgs) Handles T.Tick
        If Paused Then
            'NOP - don't start tick event until user releases
            ResetEvent.Reset()
            T.Stop()
            Exit Sub
        End If
        If RemainingCache_MB < CacheMemLowWater_MB Then
            If BGRead.IsBusy Then
                'Need to slow down reading to allow writes to occur
                'Will restart when 45% of memory cached is free again
                mvarReadingPaused = True
                ResetEvent.Reset()
                RaiseEvent Progress("Waiting for writes to catch up")
            End If
        ElseIf mvarReadingPaused AndAlso RemainingCache_MB > ReadMaxCacheMB() * 0.45 Then
            'OK, go for it
            mvarReadingPaused = False
            ResetEvent.Set()
        End If

        'Start writing the buffer if needed
        If LoadedCount() > 0 Then
            ' A writer started on an earlier tick may still be draining, so this tick only skips;
            ' the next tick with cached files tries again.
            If BGWriteBuffer.IsBusy Then
                'NOP - let next timer tick deal with this
            Else
                BGWriteBuffer.RunWorkerAsync()
            End If
        End If
    End Sub


End Class
End Namespace
