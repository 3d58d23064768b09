' Computes per-character statistics and formats them as text reports. Each Update routine first
' zeroes the counters on every character and then recounts them, so repeated calls do not
' accumulate. Each report calls its Update routine, then shows each count as a share of a project
' total. Update routines log and swallow exceptions, leaving counts as far as they got.
' ScenesPerChar rethrows errors, while WordsPerChar returns the error message as its text.
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

Public Module modCharCounts
    'Routines to update character stats

    Public Sub UpdateScenesPerChar(P As clsProject)
        'COUNTS SCENES PER CHARACTER
        Dim vp As Integer
        Dim cc As Integer

        'INIT
        Try
            For Each ch As clsCharacter In P.Chars
                ch.VPSceneCount = 0
                ch.VPSceneCountUnused = 0
                ch.SceneCount = 0
            Next

            Dim i As Integer
            For i = P.Scenes.FirstIndex To P.Scenes.LastIndex
                Dim S As clsScene = P.Scenes.ByIndex(i)
                Dim Used As Boolean = False
                ' A scene counts as used only if neither it nor its owning chapter is marked
                ' Unused. Its viewpoint character then gains VPSceneCount, and otherwise
                ' VPSceneCountUnused.
                If Not S.Unused AndAlso Not P.ChapterThatOwns(S.ID).Unused Then Used = True 'If both scene and chapter want it

                vp = S.ViewPointID
                If Used Then
                    P.CharByID(vp).VPSceneCount += 1
                Else
                    P.CharByID(vp).VPSceneCountUnused += 1
                End If

                ' Characters from index 2 onward add to SceneCount, and only for used scenes;
                ' index 1 is not counted here.
                For j As Integer = 2 To S.CharCount
                    cc = S.CharIDByIndex(j)
                    If Used Then P.CharByID(cc).SceneCount += 1
                Next
            Next

        Catch e As Exception
            cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Public Function ScenesPerChar(P As clsProject) As String
        'COUNTS SCENES PER CHARACTER
        Dim Frac As String
        Dim s As String
        Try
            UpdateScenesPerChar(P)

            s = ""

            ' A character with 3 viewpoint scenes out of 12 used scenes shows as 3 (25.00%).
            Dim TotalScenes As Integer = P.UsedSceneCount

            If TotalScenes = 0 Then
                Throw New Exception("All scenes in this project have been marked unused")
            End If

            For Each ch As clsCharacter In P.Chars
                If ch.VPSceneCount = 0 Then
                    Frac = "(0.00%)"
                Else
                    Frac = CompatStd.Format((CDbl(ch.VPSceneCount) / TotalScenes), "(0.00%)")
                End If

                s &= ch.Title & ": " & ch.VPSceneCount & " " & Frac & vbCrLf
            Next
            If s = "" Then Return s
            Return s & " (Does not include characters within unused scenes)"
        Catch e As Exception
            Throw e
        End Try
    End Function


    Public Sub UpdateWordsPerChar(P As clsProject)
        'COUNTS WORDS PER CHARACTER
        Try
            For Each ch As clsCharacter In P.Chars
                ch.WordCount = 0
            Next

            For Each M1 As clsChapter In P.Chapters
                ' Words are credited to each scene's viewpoint character only for scenes not
                ' marked Unused, in chapters that are neither Unused nor of a non-Normal type.
                If Not M1.Unused And M1.Type = ChapterOrSceneType.Normal Then
                    For m2 As Integer = 1 To M1.SceneCount
                        Dim Sc = P.SceneByID(M1(m2))

                        If Not Sc.Unused Then
                            P.CharByID(Sc.ViewPointID).WordCount += Sc.Wordcount
                        End If

                    Next
                End If
            Next
        Catch e As Exception
            cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Public Function WordsPerChar(P As clsProject) As String
        'COUNTS WORDS PER CHARACTER
        Dim Frac As String
        Dim s As String
        Dim c As Integer

        Try
            ' The total is checked before any division. Each share is the character's count over
            ' P.Wordcount, so 1500 of 6000 gives (25.00%).
            If P.Wordcount = 0 Then
                Return "There aren't any words in this project"
            End If
            UpdateWordsPerChar(P)

            s = ""
            c = P.Wordcount

            For Each ch As clsCharacter In P.Chars
                If ch.WordCount = 0 Then
                    Frac = "(0.00%)"
                Else
                    Frac = CompatStd.Format((CDbl(ch.WordCount) / c), "(0.00%)")
                End If

                s &= ch.Title & ": " & ch.WordCount & " " & Frac & vbCrLf
            Next

            If s = "" Then
                Return "There are no characters in this project"
            Else
                Return s & vbCrLf & "(Does not include unused scenes or scenes within unused chapters)"
            End If
        Catch ex As Exception
            ' Errors come back as the report text instead of being thrown.
            Return ex.Message
        End Try


    End Function
End Module
