' Reads a project kept as plain text files into memory. LoadProject parses a title and label/value
' pairs, loads each named chapter through clsYW2Text, and builds actors from every scene's Actor
' value and from an optional Charlist.dat. Each actor reads its own details through
' LoadActorDetails, which sets the folder its path functions need. Project load errors are logged
' and rethrown, but actor errors are only logged.
Option Explicit On

Imports System.IO
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

Namespace yWriter2
''' <summary>
''' Holds one character's details, read from the actor's .txt file under the Characters folder and,
''' when that file asks for them, from companion bio and goals files.
''' </summary>
Public Class clsYW2Actor
    Public ActorName As String = ""
    Public SceneCount As Integer   'Temp count during load process
    Public Bio As String = ""
    Public FullName As String = ""
    Public Goals As String = ""
    Public AlternateNames As String = ""
    ''' <summary>
    ''' Set only by LoadActorDetails; until then it is Nothing and Path.Combine in ActorPath throws
    ''' ArgumentNullException, so the filename functions depend on that call.
    ''' </summary>
    Private SourcePath As String


    Public Function ActorPath() As String
        Dim mypath As String

        mypath = Path.Combine(SourcePath, "Characters")
        ActorPath = mypath
    End Function

    Public Function ActorFilename() As String
        Dim s As String
        Dim mypath As String

        '.Characters\*.txt, _bio.txt, and _goals.txt

        s = ActorName
        Globals.modGlobals.cFile.CleanString(s)
        mypath = Path.Combine(ActorPath(), s & ".txt")
        ActorFilename = mypath
    End Function

    Public Function BioFilename() As String
        ' Built from the actor file path: FileWithoutExt drops its extension and _bio.txt is
        ' appended; GoalsFilename does the same with _goals.txt.
        BioFilename = Globals.modGlobals.cFile.FileWithoutExt(ActorFilename()) & "_bio.txt"
    End Function

    Public Function GoalsFilename() As String
        GoalsFilename = Globals.modGlobals.cFile.FileWithoutExt(ActorFilename()) & "_goals.txt"
    End Function

    ''' <summary>
    ''' Stores the source folder, then reads the actor file as CRLF-separated KEY:value lines; keys
    ''' are matched upper-cased and unknown keys are ignored.
    ''' </summary>
    Public Sub LoadActorDetails(ByVal vSourcePath As String)
        Dim s As String
        Dim mylines() As String
        Dim myfields() As String
        Dim i As Integer
        '.Characters\*.txt, _bio.txt, and _goals.txt

        s = ""

        Try
            SourcePath = vSourcePath
            Globals.modGlobals.cFile.LoadTextFile(ActorFilename(), s, False)
            mylines = Split(s, vbCrLf)
            For i = 0 To mylines.Length - 1
                ' Splitting on every colon keeps only the text between the first and second colon,
                ' and a recognised key with no colon throws on myfields(1), which stops the
                ' remaining lines.
                myfields = Split(mylines(i), ":")
                Select Case myfields(0).ToUpper
                    Case "FULLNAME"
                        FullName = myfields(1)
                    Case "ALTERNATENAMES"
                        AlternateNames = myfields(1)
                    ' For BIOFILE and GOALSFILE the value is ignored; the key's presence alone
                    ' triggers loading the derived file into Bio or Goals.
                    Case "BIOFILE"
                        Globals.modGlobals.cFile.LoadTextFile(BioFilename(), Bio, False)
                    Case "GOALSFILE"
                        Globals.modGlobals.cFile.LoadTextFile(GoalsFilename(), Goals, False)
                End Select
            Next
        Catch ex As Exception
            ' Not rethrown, so the actor keeps whatever was read before the failure.
            Globals.modGlobals.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

End Class

''' <summary>
''' Holds the loaded project: header values, deadlines, and chapters and actors in collections read
''' by position.
''' </summary>
Public Class clsYW2Project
    Private Chapters As New clsCollection(Of clsYW2Text)
    Private Actors As New clsCollection(Of clsYW2Actor)
    Public ProjectTitle As String
    Public AuthorName As String
    Public Field1Title As String
    Public Field2Title As String
    Public Field3Title As String
    Public Field4Title As String
    Private mvarDeadlineDate(6) As Date
    Private mvarDeadlineStartDate(6) As Date
    Public WordTargetEndDate As Date
    Public WordTargetStartDate As Date
    Public WordTarget As Integer
    Public WordCountStart As Integer

    ''' <summary>
    ''' Returns the 1-based position of the first actor whose name StringsEqual matches, or -1 when
    ''' none does or an error is logged.
    ''' </summary>
    Public Function ActorNum(ActorToFind As String) As Integer
        Dim i As Integer
        Dim n As Integer

        Try
            ActorNum = -1
            n = Actors.Count
            For i = 1 To n
                If Globals.modGlobals.cText.StringsEqual(Actor(i).ActorName, ActorToFind) Then
                    ActorNum = i
                    Exit For
                End If
            Next
        Catch ex As Exception
            Globals.modGlobals.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function

    ''' <summary>
    ''' Default property, so project(2) returns the second deadline; the index is not checked, so
    ''' values outside 0 to 6 throw IndexOutOfRangeException.
    ''' </summary>
    Default Public ReadOnly Property DeadlineDate(Index As Integer) As Date
        Get
            DeadlineDate = mvarDeadlineDate(Index)
        End Get
    End Property

    Public ReadOnly Property DeadlineStartDate(Index As Integer) As Date
        Get
            DeadlineStartDate = mvarDeadlineStartDate(Index)
        End Get
    End Property

    Public ReadOnly Property ChapterCount() As Integer
        Get
            ChapterCount = Chapters.Count
        End Get
    End Property

    Public ReadOnly Property Chapter(ByVal Index As Integer) As clsYW2Text
        Get
            Chapter = Chapters.Item(Index)
        End Get
    End Property

    Public ReadOnly Property ActorCount() As Integer
        Get
            ActorCount = Actors.Count
        End Get
    End Property

    Public ReadOnly Property Actor(ByVal Index As Integer) As clsYW2Actor
        Get
            Actor = Actors.Item(Index)
        End Get
    End Property

    ''' <summary>
    ''' Both collections are cleared first, so a failed load leaves the project partly filled rather
    ''' than holding the previous project.
    ''' </summary>
    Public Sub LoadProject(ByVal Filename As String)
        Dim s As String
        Dim mylines() As String
        Dim mychapter As clsYW2Text
        Dim i As Integer
        Dim newActor As clsYW2Actor

        Chapters.Clear()
        Actors.Clear()

        s = ""

        Try
            Filename = Replace(Filename, ascii_DblQuote, "")
            Globals.modGlobals.cLog.AddAction("Attempting to load " & Filename)
            If Not Globals.modGlobals.cFile.FileExists(Filename) Then
                Throw New Exception("'" & Filename & "' not found.  Load cancelled.")
            End If

            Globals.modGlobals.cLog.AddAction("Filename: " & Filename)
            s = ""
            Globals.modGlobals.cFile.LoadTextFile(Filename, s, False)
            mylines = Split(s, vbCrLf)

            'First line is a default Project title
            ProjectTitle = mylines(0)

            'Lines 1+ are in pairs, first a label, then a value
            For i = 1 To mylines.Length - 2 Step 2
                ' Lines after the title are read in label/value pairs starting at odd indices;
                ' stopping at Length - 2 keeps i + 1 in range. For example, Title, AUTHOR, Jo and
                ' a trailing empty entry give one pass with i = 1.
                s = mylines(i)
                Select Case s
                    Case "ACTOR"
                        s = mylines(i + 1)
                    Case "AUTHOR"
                        AuthorName = mylines(i + 1)
                    Case "FIELD1"
                        Field1Title = mylines(i + 1)
                    Case "FIELD2"
                        Field2Title = mylines(i + 1)
                    Case "FIELD3"
                        Field3Title = mylines(i + 1)
                    Case "FIELD4"
                        Field4Title = mylines(i + 1)
                    Case "DEADLINE1"
                        ' The string is converted to Date implicitly under the current culture; a
                        ' value that cannot be converted throws and aborts the whole load through
                        ' the Catch below.
                        mvarDeadlineDate(1) = mylines(i + 1)
                    Case "DEADLINE2"
                        mvarDeadlineDate(2) = mylines(i + 1)
                    Case "DEADLINE3"
                        mvarDeadlineDate(3) = mylines(i + 1)
                    Case "DEADLINE4"
                        mvarDeadlineDate(4) = mylines(i + 1)
                    Case "DEADLINE5"
                        mvarDeadlineDate(5) = mylines(i + 1)
                    Case "DEADLINESTART1"
                        mvarDeadlineStartDate(1) = mylines(i + 1)
                    Case "DEADLINESTART2"
                        mvarDeadlineStartDate(2) = mylines(i + 1)
                    Case "DEADLINESTART3"
                        mvarDeadlineStartDate(3) = mylines(i + 1)
                    Case "DEADLINESTART4"
                        mvarDeadlineStartDate(4) = mylines(i + 1)
                    Case "DEADLINESTART5"
                        mvarDeadlineStartDate(5) = mylines(i + 1)
                    Case "WORDTARGETENDDATE"
                        WordTargetEndDate = mylines(i + 1)
                    Case "WORDTARGETSTARTDATE"
                        WordTargetStartDate = mylines(i + 1)
                    Case "WORDTARGET"
                        WordTarget = mylines(i + 1)
                    Case "WORDCOUNTSTART"
                        WordCountStart = mylines(i + 1)
                    Case Else
                        ' Any label not listed above is taken as a chapter title, with the next
                        ' line naming its text file.
                        mychapter = New clsYW2Text
                        mychapter.ChapterTitle = Globals.modGlobals.cText.RemoveQuotes(s)
                        s = mylines(i + 1) 'Filename
                        ' The chapter file is located by appending the FileOnly part of the stored
                        ' name to the PathOnly folder of the project file.
                        mychapter.LoadText(Globals.modGlobals.cFile.PathOnly(Filename) & Globals.modGlobals.cFile.FileOnly(s), False)
                        ' Chapters are added with an empty key, so they are reached by position
                        ' through Chapter, not by title.
                        Chapters.Add(mychapter, "", Nothing, Nothing)
                        Dim n As Integer
                        ' Read actor info
                        ' This will read all actors, not just those of POV chapters.  But that's okay for now.
                        For n = 1 To mychapter.SceneCount
                            ' An actor is created for every scene, including scenes that share a
                            ' character, and each is added with its name as the key.
                            newActor = New clsYW2Actor
                            newActor.ActorName = mychapter(n).Actor
                            newActor.LoadActorDetails(Globals.modGlobals.cFile.PathOnly(Filename))
                            Actors.Add(newActor, newActor.ActorName, Nothing, Nothing)
                        Next
                End Select
            Next i
            Globals.modGlobals.cLog.AddAction("Finished loading yW2 project")

            s = ""
            ' Charlist.dat, when present in the Characters folder beside the project file, lists
            ' more actor names, one per line; blank lines are skipped.
            If Globals.modGlobals.cFile.FileExists(Globals.modGlobals.cFile.PathOnly(Filename) & "Characters\Charlist.dat") Then
                Globals.modGlobals.cFile.LoadTextFile(Globals.modGlobals.cFile.PathOnly(Filename) & "Characters\Charlist.dat", s, False)
                mylines = Split(s, vbCrLf)
                For i = 0 To mylines.Length - 1
                    If mylines(i).Trim <> "" Then
                        newActor = New clsYW2Actor
                        newActor.ActorName = mylines(i).Trim
                        newActor.LoadActorDetails(Globals.modGlobals.cFile.PathOnly(Filename))
                        Actors.Add(newActor, newActor.ActorName, Nothing, Nothing)
                    End If
                Next i
            End If

        Catch ex As Exception
            Globals.modGlobals.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Throw ex
        End Try
    End Sub

End Class

''' <summary>
''' Plain field record for one scene, with no behaviour of its own.
''' </summary>
Public Class clsYW2Scene

    Public Col As Integer
    Public Row As Integer
    Public Actor As String = ""
    Public Desc As String = ""
    Public LongDesc As String = ""
    Public Content As String = ""
    Public Filename As String = ""
    Public SaveToFileName As String = ""
    Public Status As Integer

    Public Field1 As Integer
    Public Field2 As Integer
    Public Field3 As Integer
    Public Field4 As Integer
    Public Goal As String = ""
    Public Conflict As String = ""
    Public Result As String = ""
    Public Wordcount As Integer

    Public SceneIndex As Integer
    Public StackPos As Integer

    Public Day_Renamed As Integer
    Public Hour_Renamed As Integer
    Public Minute_Renamed As Integer
    Public LastsDays As Integer
    Public LastsHours As Integer
    Public LastsMinutes As Integer
End Class
End Namespace
