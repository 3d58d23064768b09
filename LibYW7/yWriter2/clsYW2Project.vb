' Reads a yWriter2 project index file into memory. The first line is the project title. After it,
' keyword/value line pairs set the author, the custom field titles, the deadlines and the word
' targets, and any other keyword names a chapter whose text file is loaded from the project's
' folder. Chapters, the actors named through each chapter's scenes, and the names listed in
' Characters\Charlist.dat fill two collections. These are read through 1-based count/item
' properties and searched by name with ActorNum. LoadProject must run before the other members
' return anything useful, and each call clears earlier contents first.
Imports LibLorbeto
Imports LibLorbeto.Globals.modGlobals
Imports LibLorbeto.ConstPublic
Imports LibLorbeto.Compat
Imports LibLorbeto.Compat.CompatStd
Imports LibLorbeto.Compat.modCompatGlobals

Namespace yWriter2
Public Class clsYW2Project
    Private Chapters As New clsCollection(Of clsYW2Text)
    Private Actors As New clsCollection(Of clsYW2Actor)
    Public ProjectTitle As String
    Public AuthorName As String
    Public Field1Title As String
    Public Field2Title As String
    Public Field3Title As String
    Public Field4Title As String
    ''' <summary>
    ''' Sized 0 to 6, but LoadProject fills only slots 1 to 5, so slots 0 and 6 keep the default
    ''' Date value.
    ''' </summary>
    Private mvarDeadlineDate(0 To 6) As Date
    Private mvarDeadlineStartDate(0 To 6) As Date
    Public WordTargetEndDate As Date
    Public WordTargetStartDate As Date
    Public WordTarget As Integer
    Public WordCountStart As Integer
    ''' <summary>
    ''' Scans actors from 1 to ActorCount and returns the position of the first whose name matches
    ''' by cText.StringsEqual, or -1 when none does. An exception during the scan is logged and -1
    ''' is returned instead of being thrown.
    ''' </summary>
    Public Function ActorNum(ActorToFind As String) As Integer
        Dim Result As Integer = -1
        Dim I As Integer
        Try
            For I = 1 To Actors.Count
                If cText.StringsEqual(Actor(I).ActorName, ActorToFind) Then
                    Result = I
                    Exit For
                End If
            Next I
        Catch ex As Exception
            Call cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' As the Default property, project(3) returns the third deadline; an index outside 0 to 6
    ''' throws.
    ''' </summary>
    Default Public ReadOnly Property DeadlineDate(Index As Integer) As Date
        Get
            Dim Result As Date
            Result = mvarDeadlineDate(Index)
            Return Result
        End Get
    End Property
    Public ReadOnly Property DeadlineStartDate(Index As Integer) As Date
        Get
            Dim Result As date = mvarDeadlineStartDate(Index)
            Return Result
        End Get
    End Property

    Public ReadOnly Property ChapterCount As Integer
        Get
            Dim Result As Integer
            Result = Chapters.Count()
            Return Result
        End Get
    End Property

    Public ReadOnly Property Chapter(Index As Integer) As clsYW2Text
        Get
            Return Chapters.Item(Index)
        End Get
    End Property

    Public ReadOnly Property ActorCount As Integer
        Get
            Dim Result As Integer
            Result = Actors.Count()
            Return Result
        End Get
    End Property

    Public ReadOnly Property Actor(Index As Integer) As clsYW2Actor
        Get
            Return Actors.Item(Index)
        End Get
    End Property

    ''' <summary>
    ''' Both collections are cleared before the Try, so a failed load keeps whatever was added
    ''' before the failure.
    ''' </summary>
    Public Sub LoadProject(Filename As String)
        Dim Ch As clsYW2Text
        Dim I As Integer
        Chapters.Clear()
        Actors.Clear()
        Dim Line As String = ""
        Try
            ' Double quotes are stripped so that a path passed in surrounding quotes still
            ' resolves.
            Filename = Replace(Filename, ascii_DblQuote, "")
            Call cLog.AddAction("Attempting to load " & Filename)
            If Not cFile.FileExists(Filename) Then
                ' Thrown inside the Try, so the handler below logs it and then rethrows it to the
                ' caller.
                Throw New Exception("'" & Filename & "' not found.  Load cancelled.")
            End If
            Call cLog.AddAction("Filename: " & Filename)
            Dim Buffer As String = ""
            Call cFile.LoadTextFile(Filename, Buffer, False)
            Dim bLines() As String = Split(Buffer, vbcrlf)

            ProjectTitle = bLines(0)
            ' Lines after the title are read as keyword/value pairs. Stopping at Length - 2 keeps
            ' N + 1 in range and drops a trailing unpaired line. For example, six lines (title,
            ' AUTHOR, name, chapter title, chapter file, empty) give N = 1 and 3 only.
            For N As Integer = 1 To bLines.Length - 2 Step 2
                Line = bLines(N)
                If Line = "ACTOR" Then 'ignore
                    ' ACTOR values are skipped; actors come only from the chapters' scenes and
                    ' from Charlist.dat.
                    Line = bLines(N + 1)
                ElseIf Line = "AUTHOR" Then
                    AuthorName = bLines(N + 1)
                ElseIf Line = "FIELD1" Then
                    Field1Title = bLines(N + 1)
                ElseIf Line = "FIELD2" Then
                    Field2Title = bLines(N + 1)
                ElseIf Line = "FIELD3" Then
                    Field3Title = bLines(N + 1)
                ElseIf Line = "FIELD4" Then
                    Field4Title = bLines(N + 1)
                ElseIf Line = "DEADLINE1" Then
                    ' The string value is converted implicitly to Date, and text that cannot be
                    ' converted raises an exception that aborts the whole load.
                    mvarDeadlineDate(1) = bLines(N + 1)
                ElseIf Line = "DEADLINE2" Then
                    mvarDeadlineDate(2) = bLines(N + 1)
                ElseIf Line = "DEADLINE3" Then
                    mvarDeadlineDate(3) = bLines(N + 1)
                ElseIf Line = "DEADLINE4" Then
                    mvarDeadlineDate(4) = bLines(N + 1)
                ElseIf Line = "DEADLINE5" Then
                    mvarDeadlineDate(5) = bLines(N + 1)
                ElseIf Line = "DEADLINESTART1" Then
                    mvarDeadlineStartDate(1) = bLines(N + 1)
                ElseIf Line = "DEADLINESTART2" Then
                    mvarDeadlineStartDate(2) = bLines(N + 1)
                ElseIf Line = "DEADLINESTART3" Then
                    mvarDeadlineStartDate(3) = bLines(N + 1)
                ElseIf Line = "DEADLINESTART4" Then
                    mvarDeadlineStartDate(4) = bLines(N + 1)
                ElseIf Line = "DEADLINESTART5" Then
                    mvarDeadlineStartDate(5) = bLines(N + 1)
                ElseIf Line = "WORDTARGETENDDATE" Then
                    WordTargetEndDate = bLines(N + 1)
                ElseIf Line = "WORDTARGETSTARTDATE" Then
                    WordTargetStartDate = bLines(N + 1)
                ElseIf Line = "WORDTARGET" Then
                    WordTarget = bLines(N + 1)
                ElseIf Line = "WORDCOUNTSTART" Then
                    WordCountStart = bLines(N + 1)
                Else
                    ' Any keyword not matched above is taken as a quoted chapter title, and its
                    ' value line as that chapter's file name.
                    Ch = New clsYW2Text
                    Ch.ChapterTitle = cText.RemoveQuotes(Line)
                    Line = bLines(N + 1)
                    ' Only the file-name part of the stored path is kept and appended straight to
                    ' the project file's folder, so chapter files are looked for beside the
                    ' project file.
                    Call Ch.LoadText(cFile.PathOnly(Filename) & cFile.FileOnly(Line), False)
                    Chapters.Add(Ch, "", Nothing, Nothing)
                    ' For each index from 1 to SceneCount, an actor is created from the Actor
                    ' value of Ch(I), keyed by that name, with details loaded from the project
                    ' folder.
                    For I = 1 To Ch.SceneCount
                        Dim NewActor As New clsYW2Actor
                        NewActor.ActorName = Ch(I).Actor
                        Call NewActor.LoadActorDetails(cFile.PathOnly(Filename))
                        Actors.Add(NewActor, NewActor.ActorName, Nothing, Nothing)
                    Next I
                End If
            Next N

            Call cLog.AddAction("Finished loading yW2 project")

            'load the character details stored in the Characters folder
            Dim C As String
            C = ""
            If cFile.FileExists(cFile.PathOnly(Filename) & "Characters\Charlist.dat") Then
                Call cFile.LoadTextFile(cFile.PathOnly(Filename) & "Characters\Charlist.dat", C, False)
                Dim tLines() As String = Split(C, vbcrlf)
                ' Blank lines are skipped and names are trimmed before each listed character is
                ' loaded and added under its name.
                For I = 0 To tLines.Length - 1
                    If tLines(I).Trim() <> "" Then
                        Dim NewActor As New clsYW2Actor
                        NewActor.ActorName = tLines(I).Trim()
                        Call NewActor.LoadActorDetails(cFile.PathOnly(Filename))
                        Actors.Add(NewActor, NewActor.ActorName, Nothing, Nothing)
                    End If
                Next I
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Throw ex
        End Try
    End Sub
End Class
End Namespace
