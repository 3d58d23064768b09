Imports System.IO
Imports LibLorbeto
Imports LibLorbeto.SJFile
Imports Xunit

''' <summary>File helpers the jobs rest on, and the log every error path writes to.</summary>
Public Class CoreFileTests
    <Fact>
    Public Sub ListsExporterFilesByNameAndSplitsPaths()
        Dim F As New clsFile()
        ' Neither the Guid folder nor its EBK subfolder exists yet, so the two writes returning
        ' True show that the writers create missing folders.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "CoreFile_" & Guid.NewGuid().ToString("N"), "EBK")
        Assert.True(F.WriteUnicodeForced(Path.Combine(Folder, "My Book.ybebk"), "Titel ä" & vbCrLf))
        Assert.True(F.WriteAsciiForced(Path.Combine(Folder, "Other.ybtex"), "{\rtf1}"))
        Dim Names As New clsCollection(Of String)
        ' FillFiles adds bare names that match the pattern, here only the .ybebk file. Names(1),
        ' the first item of a one-based collection, is joined back onto Folder to read the file.
        F.FillFiles(Folder, "*.ybebk", Names)
        Assert.Equal({"My Book.ybebk"}, New List(Of String)(Names).ToArray)
        Assert.Equal("Titel ä" & vbCrLf, F.ReadUnicodeForcedF(Path.Combine(Folder, Names(1))))
        Dim Content As String = ""
        ' ReadTextAuto hands the text back through Content and returns True; a missing file gives
        ' False.
        Assert.True(F.ReadTextAuto(Path.Combine(Folder, "Other.ybtex"), Content, True))
        Assert.Equal("{\rtf1}", Content)
        Assert.False(F.ReadTextAuto(Path.Combine(Folder, "none.txt"), Content, False))

        ' Only the last extension is stripped, so the dot in My.Dir stays. PathOnly keeps the
        ' trailing backslash, and ExtOnly finds no extension in README although its folder name
        ' has a dot.
        Assert.Equal("Book", F.FileOnly(F.FileWithoutExt("C:\Projects\My.Dir\Book.yw7")))
        Assert.Equal("C:\Projects\My.Dir\", F.PathOnly("C:\Projects\My.Dir\Book.yw7"))
        Assert.Equal("", F.ExtOnly("C:\Projects\My.Dir\README"))
        Assert.Equal("music", F.LastFolder("C:\music\"))
        ' CleanStringF trims the text and drops the colon and question mark. RemoveIllegalChars
        ' keeps the drive colon and the backslashes but removes the colon in 12:00, giving 1200.
        Assert.Equal("Chapter 1 Intro", F.CleanStringF(" Chapter 1: Intro? "))
        Assert.Equal("C:\Backups\Book [ID-3] 1200.rtf", F.RemoveIllegalChars("C:\Backups\Book [ID-3] 12:00.rtf"))

        ' Erasing a file that is already gone still returns True. EraseFolder then removes the
        ' folder even though My Book.ybebk is still in it.
        Assert.True(F.EraseFile(Path.Combine(Folder, "Other.ybtex")))
        Assert.True(F.EraseFile(Path.Combine(Folder, "Other.ybtex")))
        F.EraseFolder(Folder, False)
        Assert.False(F.FolderExists(Folder))
    End Sub

    <Fact>
    Public Sub RunWithWaitReportsEachOutputLine()
        Dim F As New clsFile()
        Dim Lines As New List(Of String)
        ' Each line from the process is reported with IsError telling standard error from standard
        ' output. The lock keeps lines reported together from clashing in the list.
        AddHandler F.RedirectedOutput, Sub(Line As String, IsError As Boolean)
                                           SyncLock Lines
                                               Lines.Add(If(IsError, "E:", "O:") & Line)
                                           End SyncLock
                                       End Sub
        ' Programs are named as on Windows ("java.exe"); elsewhere the name without .exe runs.
        Dim Output As String = F.RunWithWaitAndRedirectOutput("sh.exe", "-c ""echo out; echo err 1>&2""")
        ' The returned string holds the standard output, while the event also reports the err line
        ' from standard error.
        Assert.Contains("out", Output)
        Assert.Contains("O:out", Lines)
        Assert.Contains("E:err", Lines)
    End Sub

    <Fact>
    Public Sub LogKeepsErrorsInMemoryAndFile()
        ' The log file's folder does not exist yet.
        Dim LogFile As String = Path.Combine(Path.GetTempPath(), "CoreLog_" & Guid.NewGuid().ToString("N"), "Log.txt")
        Dim L As New clsLog()
        Dim Critical As String = Nothing
        AddHandler L.Critical, Sub(m As String) Critical = m
        L.OverrideLogFilename(LogFile)
        L.AddAction(New InvalidOperationException("boom"), Reflection.MethodBase.GetCurrentMethod())
        ' Entries wait in memory: GetLatest returns the last one, and the file lacks it until
        ' WriteActionsToLog writes the entries, with the exception message and the calling
        ' method's name.
        L.AddAction("pending entry")
        Assert.Equal("pending entry", L.GetLatest)
        Assert.DoesNotContain("pending entry", File.ReadAllText(LogFile))
        L.WriteActionsToLog()
        Dim Text As String = File.ReadAllText(LogFile)
        Assert.Contains("boom", Text)
        Assert.Contains("LogKeepsErrorsInMemoryAndFile", Text)
        Assert.Contains("pending entry", Text)
        ' AddError raises Critical with its message and accepts Nothing as its second argument.
        L.AddError("cannot save", Nothing)
        Assert.Equal("cannot save", Critical)

        ' A log file that cannot be written loses nothing and throws nothing.
        L.OverrideLogFilename(Path.Combine(LogFile, "sub", "Log.txt"))
        ' The new log path lies under a file, so it cannot be created. EntireLog joins the
        ' in-memory entries with the separator it is given, here vbLf.
        L.AddAction(New Exception("kept"), Nothing)
        Assert.Contains("kept", L.EntireLog(vbLf))
    End Sub
End Class
