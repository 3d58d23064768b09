' Plain record of one scene's grid position, actor, descriptions, text, file names, status, custom
' field values, goal, conflict and result, word count and timing, all kept in public fields with
' no logic of its own.
Namespace yWriter2
Public Class clsYW2Scene
    Public Col As Integer
    Public Row As Integer
    Public Actor As String
    Public Desc As String
    Public LongDesc As String
    Public Content As String
    Public Filename As String
    Public SaveToFileName As String
    Public Status As Integer
    Public Field1 As Integer
    Public Field2 As Integer
    Public Field3 As Integer
    Public Field4 As Integer
    Public Goal As String
    Public Conflict As String
    Public Result As String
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
