Imports LibLorbeto
Imports LibLorbeto.Globals

''' <summary>
''' Chapters sent out for proofing and their corrected text read back. Each chapter starts with a
''' line "#Ch:ID# title" and each scene with a line "#Sc:ID# title"; the scene's text follows until
''' the next such line. The IDs tie the text back to the scenes, so a proofed file only goes back
''' into the project it came from.
''' </summary>
Public Module modProofing
    Private Const ChapterMark As String = "#Ch:"
    Private Const SceneMark As String = "#Sc:"

    ''' <summary>
    ''' The chapter as markup, with unused scenes too when WithUnused is set.
    ''' </summary>
    Public Function ChapterProofAsMarkup(P As clsProject, ChID As Integer, WithUnused As Boolean) As String
        Dim sb As New Text.StringBuilder
        Dim Ch As clsChapter = P.ChapterByID(ChID)
        If Ch.Unused And Not WithUnused Then Return ""
        sb.AppendLine(ChapterMark & Ch.ID & "# " & Ch.Title)
        sb.AppendLine()
        For i As Integer = 1 To Ch.SceneCount
            Dim Sc As clsScene = P.SceneByID(Ch.SceneIDByIndex(i))
            If Sc.Unused And Not WithUnused Then Continue For
            sb.AppendLine(SceneMark & Sc.ID & "# " & Sc.Title)
            sb.AppendLine(Sc.Markup)
            sb.AppendLine()
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Reads proofed RTF back; returns the number of scenes given their text.
    ''' </summary>
    Public Function ExtractProofedChapters(P As clsProject, ProofedRTF As String) As Integer
        Return ExtractProofedChaptersFromMarkup(P, cRTF.RTFToMarkup(ProofedRTF))
    End Function

    ''' <summary>
    ''' Gives each marked scene of this project the text below its line. Scenes no longer in the
    ''' project are skipped. Returns the number of scenes given their text.
    ''' </summary>
    Public Function ExtractProofedChaptersFromMarkup(P As clsProject, Markup As String) As Integer
        Dim Count As Integer = 0
        Dim ScID As Integer = 0
        Dim Text As New List(Of String)
        For Each Line As String In Markup.Replace(vbCrLf, vbLf).Split(CChar(vbLf))
            Dim Trimmed As String = Line.TrimStart
            If Trimmed.StartsWith(SceneMark) OrElse Trimmed.StartsWith(ChapterMark) Then
                Count += PutBack(P, ScID, Text)
                ScID = If(Trimmed.StartsWith(SceneMark), MarkedID(Trimmed), 0)
                Text.Clear()
            Else
                Text.Add(Line)
            End If
        Next
        Count += PutBack(P, ScID, Text)
        Return Count
    End Function

    Private Function MarkedID(Line As String) As Integer
        Dim Close As Integer = Line.IndexOf("#", SceneMark.Length)
        If Close < 0 Then Return 0
        Return CInt(Val(Line.Substring(SceneMark.Length, Close - SceneMark.Length)))
    End Function

    Private Function PutBack(P As clsProject, ScID As Integer, Text As List(Of String)) As Integer
        If ScID <= 0 OrElse Not P.Scenes.Contains(ScID) Then Return 0
        P.SceneByID(ScID).Markup = String.Join(vbCrLf, Text).Trim(CChar(vbCr), CChar(vbLf))
        Return 1
    End Function
End Module
