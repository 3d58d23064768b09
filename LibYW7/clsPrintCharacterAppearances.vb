' Finds every sentence in the project's scenes that mentions a character and prints them grouped
' by character, then by chapter and scene. Print works in two passes. The first walks chapters in
' order, splits each scene's plain text into sentences and records which characters each one
' names, keeping the results in private clsMatch and clsSentence objects. The second walks the
' characters and, for each one, replays those results, writing headings once and highlighting the
' matched names. FoundMatch is the single whole-word test used for every name, and errors are
' logged rather than rethrown.
Option Explicit On
Option Strict On

Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

Public Class clsPrintCharacterAppearances
    Implements IReport

    Private cProject As clsProject

    Private _ReportName As String = "yWriter Report"
    Public Property ReportName As String Implements IReport.ReportName
        Get
            Return _ReportName
        End Get
        Set(value As String)
            _ReportName = value
        End Set
    End Property

    Public Event PrintProgress(Progress As String) Implements IReport.PrintProgress

    Public Sub New(ProjectClass As clsProject)

        cProject = ProjectClass
        ReportName = "Character Appearances"

    End Sub

    Public Sub Print(cOpts As clsPickOpts) Implements IReport.Print

        Dim Filename As String = cOpts.ReportFile

        Try

            cSubs.BusyMouse()

            Dim cReport As New clsReport(ReportName)

            Dim Appearances As New clsCollection(Of clsMatch)
            For Each chapter As clsChapter In cProject.Chapters

                For Each intSceneID In chapter.SceneIDs

                    Dim cScene As clsScene = cProject.SceneByID(intSceneID)
                    ' Entries in a chapter's scene list whose Type is not Scene are skipped
                    ' entirely.
                    If Not cScene.Type = clsScene.enumType.Scene Then Continue For

                    ' Splitting on line breaks and on '.', '!' and '?' gives rough sentences: "Mr.
                    ' Grey ran! Stop." yields "Mr", " Grey ran", " Stop" and an empty piece.
                    Dim Sentences() As String = cRTF.MarkupToText(cScene.Markup).Split(CChar(vbCr), CChar(vbLf), "."c, "!"c, "?"c)

                    Dim cMatch As New clsMatch
                    cMatch.SceneID = CStr(intSceneID)
                    cMatch.ChapterID = CStr(chapter.ID)

                    For s As Integer = 0 To Sentences.Length - 1

                        Dim cSentence As New clsSentence
                        cSentence.SceneID = CStr(intSceneID)
                        cSentence.Sentence = Sentences(s)
                        ' The untouched text was already saved for display above; only the copy in
                        ' the array is lowercased for matching.
                        Sentences(s) = Sentences(s).ToLower

                        For Each cch As clsCharacter In cProject.Chars

                            ' Names are tried in a fixed order (title, then name, then full name,
                            ' then each alternate name), and the first hit ends the search, so at
                            ' most one string per character is recorded for a sentence.
                            Dim FoundAny As Boolean = False

                            If FoundMatch(Sentences(s), cch.Title) Then
                                cSentence.MatchedStrings.Add(cch.Title)
                                FoundAny = True
                            End If

                            If Not FoundAny AndAlso FoundMatch(Sentences(s), cch.Name) Then
                                cSentence.MatchedStrings.Add(cch.Name)
                                FoundAny = True
                            End If

                            If Not FoundAny AndAlso FoundMatch(Sentences(s), cch.FullName) Then
                                cSentence.MatchedStrings.Add(cch.FullName)
                                FoundAny = True
                            End If

                            If Not FoundAny Then
                                For Each AKA In cch.AKAArray
                                    If FoundMatch(Sentences(s), AKA) Then
                                        cSentence.MatchedStrings.Add(AKA)
                                        FoundAny = True
                                        Exit For
                                    End If
                                Next
                            End If

                            If FoundAny Then
                                ' Keyed by the character ID, which the second pass looks up with
                                ' ContainsID.
                                cSentence.MatchesCharIDs.AddUnique(CStr(cch.ID), cch.ID.ToString)
                            End If

                        Next

                        If cSentence.MatchesCharIDs.Count > 0 Then
                            cMatch.colSentences.Add(cSentence)
                        End If

                    Next

                    ' Scenes with no matching sentence are dropped, so the second pass visits only
                    ' scenes that name someone.
                    If cMatch.colSentences.Count > 0 Then Appearances.Add(cMatch)

                Next

            Next

            If Appearances.Count > 0 Then
                cReport.AddTitle()
                cReport.AddCentered(cProject.Title & " by " & cProject.AuthorName)
                cReport.AddBR(2)

                cReport.SetTableBorder(1)
                cReport.OpenTable("cellpadding=5")

                ' Every kept scene is rescanned for each character, so the work grows with the
                ' number of characters times the number of matched sentences.
                For Each [Char] As clsCharacter In cProject.Chars

                    Dim CharAdded As Boolean = False
                    For Each Match In Appearances
                        Dim cChapter As clsChapter = cProject.ChapterByID(CInt(Match.ChapterID))
                        Dim cScene As clsScene = cProject.SceneByID(CInt(Match.SceneID))
                        Dim SceneAdded As Boolean = False
                        For Each Sentence In Match.colSentences
                            If Sentence.MatchesCharIDs.ContainsID([Char].ID) Then

                                ' The character heading is written only on that character's first
                                ' matching sentence, so characters who are never named get no
                                ' rows.
                                If Not CharAdded Then
                                    cReport.OpenRow()
                                    cReport.AddCell([Char].Title)
                                    cReport.AddCell(cReport.Bold("All sentences containing " & [Char].Title & " Or their alternate names, Or their full name."), "align=left")
                                    cReport.CloseRow()
                                    CharAdded = True
                                End If

                                ' SceneAdded resets for each scene, so each scene heading appears
                                ' once for every character the scene mentions.
                                If Not SceneAdded Then
                                    cReport.OpenRow()
                                    cReport.AddCell("")
                                    cReport.AddCell(cReport.Bold("Chapter: " & cChapter.Title & " Scene: " & cScene.Title), "align=left")
                                    cReport.CloseRow()
                                    SceneAdded = True
                                End If

                                cReport.OpenRow()
                                cReport.AddCell("")
                                Dim SentText As String = Sentence.Sentence

                                ' Every string matched in the sentence is wrapped, including the
                                ' names of other characters found in it.
                                For Each Match2 In Sentence.MatchedStrings
                                    SentText = Replace(SentText, Match2, "<font color='purple'>" & Match2 & "</font>")
                                Next
                                cReport.AddCell(SentText)
                                cReport.CloseRow()

                            End If
                        Next

                    Next

                Next
            End If
            cReport.CloseTable()

            cReport.AddFooter(App.Title)

            cReport.CreateAndShow(Filename)

            RaiseEvent PrintProgress("Printing Complete")

            cSubs.NormalMouse()


        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Private Function FoundMatch(Sentence As String, Lookfor As String) As Boolean
        Return cText.ContainsWholeWord(Sentence, Lookfor)
    End Function

    ''' <summary>
    ''' Holds one scene's results: its scene and chapter IDs as strings, and the sentences in it
    ''' that named at least one character.
    ''' </summary>
    Private Class clsMatch
        Public colSentences As clsCollection(Of clsSentence)
        Public SceneID As String
        Public ChapterID As String

        Public Sub New()
            colSentences = New clsCollection(Of clsSentence)
        End Sub

    End Class

    ''' <summary>
    ''' Holds one sentence's original text, the IDs of the characters it names and the exact strings
    ''' that matched, which are used later for highlighting.
    ''' </summary>
    Private Class clsSentence
        Public Sentence As String
        Public MatchesCharIDs As clsCollection(Of String)
        Public MatchedStrings As clsCollection(Of String)
        Public SceneID As String

        Public Sub New()
            MatchesCharIDs = New clsCollection(Of String)
            MatchedStrings = New clsCollection(Of String)
        End Sub

    End Class

End Class
