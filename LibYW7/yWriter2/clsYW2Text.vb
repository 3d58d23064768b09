Option Explicit On

Imports LibLorbeto.Globals

Namespace yWriter2
''' <summary>
''' One chapter file of a yWriter2 project: label and value lines in pairs, as in the project file.
''' A SCENE label, whose value names the scene's text file beside the chapter file, starts each
''' scene; the labels after it (ACTOR, DESC, LONGDESC, STATUS, FIELD1-4, GOAL, CONFLICT, RESULT,
''' DAY, HOUR, MINUTE, LASTSDAYS, LASTSHOURS, LASTSMINUTES, COL, ROW) fill that scene.
''' </summary>
Public Class clsYW2Text
    Public ChapterTitle As String
    Private Scenes As New List(Of clsYW2Scene)

    Public ReadOnly Property SceneCount() As Integer
        Get
            Return Scenes.Count
        End Get
    End Property

    ''' <summary>
    ''' Scenes are numbered from 1.
    ''' </summary>
    Default Public ReadOnly Property Scene(ByVal Index As Integer) As clsYW2Scene
        Get
            Return Scenes(Index - 1)
        End Get
    End Property

    ''' <summary>
    ''' LoadOption is passed to cFile.LoadTextFile for the chapter file and each scene file.
    ''' </summary>
    Public Sub LoadText(ByVal Filename As String, ByVal LoadOption As Boolean)
        Dim s As String = ""
        Dim mylines() As String
        Dim Sc As clsYW2Scene = Nothing

        Scenes.Clear()
        If Not cFile.LoadTextFile(Filename, s, LoadOption) Then Throw New Exception("'" & Filename & "' could not be read.")
        mylines = Split(s, vbCrLf)
        For i As Integer = 0 To mylines.Length - 2 Step 2
            Dim Value As String = mylines(i + 1)
            Select Case mylines(i).Trim.ToUpper
                Case "SCENE"
                    Sc = New clsYW2Scene
                    Sc.Filename = cFile.PathOnly(Filename) & cFile.FileOnly(Value)
                    Sc.SceneIndex = Scenes.Count + 1
                    Sc.Content = ""
                    cFile.LoadTextFile(Sc.Filename, Sc.Content, LoadOption)
                    Sc.Wordcount = cText.Wordcount(Sc.Content, False)
                    Scenes.Add(Sc)
                Case Else
                    If Sc IsNot Nothing Then SetField(Sc, mylines(i).Trim.ToUpper, Value)
            End Select
        Next
    End Sub

    Private Sub SetField(Sc As clsYW2Scene, Label As String, Value As String)
        Select Case Label
            Case "ACTOR" : Sc.Actor = Value
            Case "DESC" : Sc.Desc = Value
            Case "LONGDESC" : Sc.LongDesc = Value
            Case "STATUS" : Sc.Status = Val(Value)
            Case "FIELD1" : Sc.Field1 = Val(Value)
            Case "FIELD2" : Sc.Field2 = Val(Value)
            Case "FIELD3" : Sc.Field3 = Val(Value)
            Case "FIELD4" : Sc.Field4 = Val(Value)
            Case "GOAL" : Sc.Goal = Value
            Case "CONFLICT" : Sc.Conflict = Value
            Case "RESULT" : Sc.Result = Value
            Case "DAY" : Sc.Day_Renamed = Val(Value)
            Case "HOUR" : Sc.Hour_Renamed = Val(Value)
            Case "MINUTE" : Sc.Minute_Renamed = Val(Value)
            Case "LASTSDAYS" : Sc.LastsDays = Val(Value)
            Case "LASTSHOURS" : Sc.LastsHours = Val(Value)
            Case "LASTSMINUTES" : Sc.LastsMinutes = Val(Value)
            Case "COL" : Sc.Col = Val(Value)
            Case "ROW" : Sc.Row = Val(Value)
        End Select
    End Sub

End Class
End Namespace
