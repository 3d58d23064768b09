' Adds Windows-side file helpers to the shared base class: running programs from a chosen working
' folder and waiting for them, copying files in 65000-byte chunks with progress and cancellation,
' copying timestamps, querying drives, and writing a ListView to CSV. A copy starts in
' CopyFileWithRetCode, which resolves a folder destination, calls CopyFileWithProgress, then
' SetFileDates. The copy loop raises Progress after each chunk and checks mvarStopCopy, which
' StopCopy can set from a Progress handler. Most methods log exceptions through cLog and return a
' failure value instead of throwing.
Imports System.IO
Imports System.Text
Imports LibLorbeto.ConstPublic
Imports LibLorbetoWin.Globals
Public Class clsFile
    Inherits LibLorbeto.SJFile.clsFile
#Region "Constants"
    ''' <summary>
    ''' Raised once per chunk written; a 130000-byte file reports Count 65000 and then 130000, with
    ''' Total 130000 both times.
    ''' </summary>
    Public Event Progress(ByVal ProgressString As String, ByVal Count As Long, ByVal Total As Long)
    ''' <summary>
    ''' Raised with the latest log entry after a copy is stopped.
    ''' </summary>
    Public Event Warning(Message As String)
#End Region
#Region "Module Level Variables"
    ''' <summary>
    ''' Length of the source file in the current copy, passed as Total in Progress.
    ''' </summary>
    Private mvarCopyFileSize As Long
    ''' <summary>
    ''' Running count of bytes written in the current copy.
    ''' </summary>
    Private mvarCopyFileProgress As Long
    ''' <summary>
    ''' Cancellation flag, cleared at the start of each copy and checked after each chunk, so a
    ''' StopCopy call made before a copy begins has no effect on it.
    ''' </summary>
    Private mvarStopCopy As Boolean
#End Region

#Region "File Object"
    ''' <summary>
    ''' Builds a new clsFileType on every call; nothing is cached.
    ''' </summary>
    Public Function FileObject(ByVal Filename As String) As LibLorbeto.clsFileType
        Return New LibLorbeto.clsFileType(Filename)
    End Function
#End Region

#Region "File Stuff"

    ''' <summary>
    ''' Only sets the flag; the copy loop stops after the chunk in progress and deletes the partial
    ''' destination.
    ''' </summary>
    Public Sub StopCopy()
        mvarStopCopy = True
    End Sub

#End Region

#Region "Running Files"
    ''' <summary>
    ''' Drive letters exist only on Windows; under Mono, ChDir alone sets the folder.
    ''' </summary>
    Private Shared Sub ChDrive(ByVal Drive As String)
        If Not App.App.IsMono() Then Microsoft.VisualBasic.FileSystem.ChDrive(Drive)
    End Sub
    '
    Public Sub RunFileWithWait(ByVal Filename As String, Optional ByVal FilePath As String = "")
        ' Shell runs with Wait set to True, so this blocks until the launched program exits; the
        ' current folder and drive are captured first so they can be restored afterwards.
        Dim CurrentDrive As String
        Dim CurrentDir As String
        'Ensure the drive and path are reset to current each time
        CurrentDir = CurDir$()
        ' Root of the current folder, for example "C:\" for "C:\Data\Work", used to restore the
        ' drive.
        CurrentDrive = System.IO.Path.GetPathRoot(CurDir$())
        Try
            ' An empty FilePath leaves the working folder unchanged.
            If FilePath.Length > 0 Then
                Dim NewDrive As String = Path.GetPathRoot(FilePath)
                ChDir(FilePath)
                ChDrive(NewDrive)
            End If
            ' A filename that already contains a double quote is passed to Shell as it is;
            ' otherwise it goes through cText.AddQuotes first.
            If Filename.Contains(ascii_DblQuote) Then
                Shell(Filename, AppWinStyle.NormalFocus, True)
            Else
                Shell(cText.AddQuotes(Filename), AppWinStyle.NormalFocus, True)
            End If
        Catch ex As System.IO.FileNotFoundException
            ' Both catch blocks restore the folder and drive and rethrow, so the caller still sees
            ' the error; the Finally block restores them again.
            ChDir(CurrentDir)
            ChDrive(CurrentDrive)
            Throw ex
        Catch ex2 As System.Exception
            ChDir(CurrentDir)
            ChDrive(CurrentDrive)
            Throw ex2
        Finally
            ChDir(CurrentDir)
            ChDrive(CurrentDrive)
        End Try
    End Sub
    ''' <summary>
    ''' Appends Parameters after a space. Unlike the other overload, errors are not passed on: a
    ''' missing file is ignored silently and other exceptions are logged.
    ''' </summary>
    Public Sub RunFileWithWait(ByVal Filename As String, FilePath As String, Parameters As String)
        Dim CurrentDrive As String
        Dim CurrentDir As String
        'Ensure the drive and path are reset to current each time
        CurrentDir = CurDir$()
        CurrentDrive = System.IO.Path.GetPathRoot(CurDir$())
        Try
            If Not String.IsNullOrEmpty(FilePath) Then
                Dim NewDrive As String = Path.GetPathRoot(FilePath)
                ChDir(FilePath)
                ChDrive(NewDrive)
            End If
            If Filename.Contains(ascii_DblQuote) Then
                Shell(Filename & " " & Parameters, AppWinStyle.NormalFocus, True)
            Else
                Shell(cText.AddQuotes(Filename) & " " & Parameters, AppWinStyle.NormalFocus, True)
            End If
        Catch ex As System.IO.FileNotFoundException
        Catch ex2 As System.Exception
            cLog.AddAction(ex2, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        ' Reached on every path, because the Try catches all exceptions.
        ChDir(CurrentDir)
        ChDrive(CurrentDrive)
    End Sub
#End Region
#Region "Copy Files"
    ''' <summary>
    ''' Returns 0 on success and 50 on any failure, including access denied and a stopped copy. If
    ''' FileOnly gives "" for a nonempty destination, it is treated as a folder: "D:\out\" with a
    ''' source FileOnly of "b.txt" becomes "D:\out\b.txt".
    ''' </summary>
    Public Function CopyFileWithRetCode(ByVal Sourcefilename As String,
    ByVal DestFilename As String) As Integer
        mvarStopCopy = False
        Try
            If FileOnly(DestFilename) = "" And Not DestFilename = "" Then
                DestFilename = Path.Combine(DestFilename, FileOnly(Sourcefilename))
            End If
            ' Dates are copied only after a complete copy; a stopped copy returns False here and
            ' so yields 50.
            If CopyFileWithProgress(Sourcefilename, DestFilename) = True Then
                SetFileDates(Sourcefilename, DestFilename)
                CopyFileWithRetCode = 0
            Else
                CopyFileWithRetCode = 50 'Error
            End If
        Catch ex1 As UnauthorizedAccessException
            CopyFileWithRetCode = 50 'Access denied
            cLog.AddAction("Unable to copy " & Sourcefilename & " ... access denied")
        Catch ex As System.Exception
            CopyFileWithRetCode = 50 'Error
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function

    ''' <summary>
    ''' Copies the creation time, then the modification time. The setters catch their own errors and
    ''' return False, and those results are ignored, so this returns True unless reading the source
    ''' dates throws.
    ''' </summary>
    Public Function SetFileDates(ByVal Sourcefilename As String,
    ByVal DestFilename As String) As Boolean
        Try
            SetFileCreateDate(DestFilename, FileCreateDate(Sourcefilename))
            SetFileModifiedDate(DestFilename, FileModifiedDate(Sourcefilename))
            SetFileDates = True
        Catch ex As System.Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            SetFileDates = False
        End Try
    End Function

    Private Function CopyFileWithProgress(ByVal Sourcefilename As String,
    ByVal DestFilename As String) As Boolean

        Dim SourceStream As System.IO.FileStream
        Dim DestStream As System.IO.FileStream

        Dim SourceReader As System.IO.BinaryReader
        Dim DestWriter As System.IO.BinaryWriter
        Dim BytesRead As Integer
        Const CopyBufferSize As Integer = 65000
        Dim CopyBuffer(CopyBufferSize - 1) As Byte

        ' Make sure user can write to the file
        mvarStopCopy = False
        ' Clears read-only on an existing destination so that opening it with FileMode.Create can
        ' overwrite it.
        If FileExists(DestFilename) Then
            MakeReadWrite(DestFilename)
        End If

        Try

            'The source file must be open for reading and
            ' not be write protected.
            SourceStream = New IO.FileStream(Sourcefilename,
               IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            SourceReader = New BinaryReader(SourceStream)

            ' FileMode.Create truncates an existing file or makes a new one.
            DestStream = New IO.FileStream(DestFilename, IO.FileMode.Create, IO.FileAccess.Write)
            DestWriter = New IO.BinaryWriter(DestStream)

            mvarCopyFileSize = SourceStream.Length
            mvarCopyFileProgress = 0

            ' Read returns 0 at end of file, which ends the loop; an empty source gives an empty
            ' destination and raises no Progress.
            BytesRead = SourceReader.Read(CopyBuffer, 0, CopyBufferSize)

            While BytesRead > 0

                DestWriter.Write(CopyBuffer, 0, BytesRead)
                ' Only full chunks call cDelay.RegularDoEvents; the final partial chunk does not.
                If BytesRead = CopyBufferSize Then cDelay.RegularDoEvents()
                mvarCopyFileProgress += BytesRead
                RaiseEvent Progress(Sourcefilename, mvarCopyFileProgress, mvarCopyFileSize)

                ' Checked after the chunk is written and reported, so the chunk in flight always
                ' reaches the destination before stopping.
                If mvarStopCopy Then Exit While
                BytesRead = SourceReader.Read(CopyBuffer, 0, CopyBufferSize)

            End While

            ' Closed explicitly before the delete below so the destination is no longer held open.
            SourceReader.Close()
            DestWriter.Close()
            SourceStream.Close()
            DestStream.Close()

            'Remove the file if it was incompletely copied
            If mvarStopCopy Then
                ' The partial destination is removed, False is returned, and the message is logged
                ' and sent through Warning.
                System.IO.File.Delete(DestFilename)
                CopyFileWithProgress = False
                cLog.AddAction("Copying of file " & Sourcefilename & " stopped by user")
                RaiseEvent Warning(cLog.GetLatest)
            Else
                Return True
            End If


        Catch ex As System.Exception
            CopyFileWithProgress = False
            ' Rethrown; CopyFileWithRetCode turns it into 50.
            Throw ex
        Finally
            ' Covers the exception path; on success the streams are already closed and closing
            ' them again does nothing.
            If SourceStream IsNot Nothing Then SourceStream.Close()
            If DestStream IsNot Nothing Then DestStream.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns False after logging when Directory.Move throws.
    ''' </summary>
    Public Function MoveFolder(SourceFolder As String, DestFolder As String) As Boolean
        Try
            Directory.Move(SourceFolder, DestFolder)
            Return True
        Catch ex As System.Exception
            MoveFolder = False
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function
    ''' <summary>
    ''' Returns False when the file is missing (not logged) or when any other error occurs (logged).
    ''' </summary>
    Public Function SetFileCreateDate(ByVal DestFilename As String,
    ByVal TheDate As DateTime) As Boolean
        Try
            IO.File.SetCreationTime(DestFilename, TheDate)
            Return True
        Catch ex As System.IO.FileNotFoundException
            'do nothing, file may not exist anymore
        Catch ex2 As System.Exception
            cLog.AddAction(ex2, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        SetFileCreateDate = False
    End Function
    ''' <summary>
    ''' Same pattern as SetFileCreateDate, for the last write time.
    ''' </summary>
    Public Function SetFileModifiedDate(ByVal Filename As String,
    ByVal TheDate As DateTime) As Boolean
        Try
            IO.File.SetLastWriteTime(Filename, TheDate)
            Return True
        Catch ex As System.IO.FileNotFoundException
            'do nothing, file may not exist anymore
        Catch ex2 As System.Exception
            cLog.AddAction(ex2, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        SetFileModifiedDate = False
    End Function

#End Region

#Region "Drive Functions"
    ''' <summary>
    ''' Uses decimal thousands: 2,500,000 free bytes gives 2500. Returns -1 on any error.
    ''' </summary>
    Public Function DiskFree(ByVal DriveletterOrPath As String) As Long
        'Returns free space in k
        Try
            Dim DriveOfFile As String = DriveOnly(DriveletterOrPath)
            Dim Drive As System.IO.DriveInfo = My.Computer.FileSystem.GetDriveInfo(DriveOfFile)
            DiskFree = CLng(Drive.AvailableFreeSpace / 1000)
        Catch ex As System.Exception
            DiskFree = -1
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function
    ''' <summary>
    ''' Same scale as DiskFree: TotalSize divided by 1000, or -1 on error.
    ''' </summary>
    Public Function DiskSize(ByVal DriveletterOrPath As String) As Long
        'Returns Drive Size in k
        Try
            Dim DriveOfFile As String = DriveOnly(DriveletterOrPath)
            Dim Drive As DriveInfo = My.Computer.FileSystem.GetDriveInfo(DriveOfFile)
            DiskSize = CLng(Drive.TotalSize / 1000)
        Catch ex As System.Exception
            DiskSize = -1
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function
    Public Function DriveLabel(ByVal DriveLetter As String) As String
        DriveLetter = DriveOnly(DriveLetter)
        ' Fallback result; the Return below replaces it, so "Drive X" is returned only when
        ' reading the volume label throws.
        DriveLabel = "Drive " & DriveLetter
        Try
            Return My.Computer.FileSystem.GetDriveInfo(DriveLetter).VolumeLabel
        Catch ex As System.Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function
    ''' <summary>
    ''' A single letter from DriveOnly is queried; a "\\" path is reported as Network and a "/" path
    ''' as Fixed; anything else, including "" from DriveOnly, is Unknown.
    ''' </summary>
    Public Function DriveType(ByVal DriveletterOrPath As String) As System.IO.DriveType
        Try
            Dim DriveOfFile As String = DriveOnly(DriveletterOrPath)
            If DriveOfFile.Length = 1 Then
                Return My.Computer.FileSystem.GetDriveInfo(DriveOfFile).DriveType
            Else
                If DriveOfFile.StartsWith("\\") Then
                    Return System.IO.DriveType.Network
                ElseIf DriveOfFile.StartsWith("/") Then
                    Return System.IO.DriveType.Fixed
                Else
                    Return System.IO.DriveType.Unknown
                End If
            End If
        Catch ex As System.Exception
            DriveType = System.IO.DriveType.Unknown
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function
    Public Function DriveTypeString(ByVal DriveletterOrPath As String) As String
        ' Stays "" when the drive query throws.
        DriveTypeString = ""
        Try
            Dim d As System.IO.DriveType
            Dim DriveOfFile As String = DriveOnly(DriveletterOrPath)
            d = My.Computer.FileSystem.GetDriveInfo(DriveOfFile).DriveType
            Select Case d
                Case System.IO.DriveType.CDRom : DriveTypeString = "CDRom"
                Case System.IO.DriveType.Fixed : DriveTypeString = "Fixed"
                Case System.IO.DriveType.Network : DriveTypeString = "Network"
                Case System.IO.DriveType.NoRootDirectory : DriveTypeString = "NoRootDirectory"
                Case System.IO.DriveType.Ram : DriveTypeString = "Ram"
                Case System.IO.DriveType.Removable : DriveTypeString = "Removable"
                Case System.IO.DriveType.Unknown : DriveTypeString = "Unknown"
            End Select
        Catch ex As System.Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function

#End Region
    ''' <summary>
    ''' "C" gives "C", "C:\Temp" gives "C", "\\server\share" and "/home/x" are returned whole, and
    ''' any other input gives "".
    ''' </summary>
    Public Function DriveOnly(ByVal DrivePlusFolder As String) As String
        DriveOnly = ""
        If DrivePlusFolder.Length = 1 Then
            DriveOnly = DrivePlusFolder
        Else
            ' Any string containing a colon yields its first character.
            If DrivePlusFolder.Contains(":") Then
                DriveOnly = Left(DrivePlusFolder, 1)
            Else
                If DrivePlusFolder.StartsWith("\\") Then
                    DriveOnly = DrivePlusFolder
                ElseIf DrivePlusFolder.StartsWith("/") Then
                    DriveOnly = DrivePlusFolder
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' The header row has each column text quoted and followed by a comma, ending in "N/A"; each
    ''' item row lists its subitems the same way and ends in "-".
    ''' </summary>
    Public Function ExportListviewToCSV(ByVal CSVFile As String, ByVal Listview1 As ListView, OpenContainingFolder As Boolean) As Boolean
        ExportListviewToCSV = False
        Try
            Dim Output As New StringBuilder

            For Each col As ColumnHeader In Listview1.Columns
                Output.Append(cText.AddDoubleQuotes(col.Text) & ",")
            Next
            Output.AppendLine("N/A")
            For Each lvwitem As ListViewItem In Listview1.Items
                Dim i As Integer
                For i = 0 To lvwitem.SubItems.Count - 1
                    Output.Append(cText.AddDoubleQuotes(lvwitem.SubItems(i).Text) & ",")
                Next i
                Output.AppendLine("-")
            Next
            ' ExportListviewToCSV becomes True once the file is written, so if opening the folder
            ' then fails, the error is logged and True is still returned.
            MyBase.WriteUnicodeForced(CSVFile, Output.ToString)
            ExportListviewToCSV = True
            If OpenContainingFolder Then
                MyBase.RunFile(MyBase.PathOnly(CSVFile))
            End If
        Catch ex As System.Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function
End Class
