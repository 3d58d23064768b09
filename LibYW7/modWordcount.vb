' Splits text into words and keeps a running count per word in a caller-supplied collection keyed
' by the word. Separators become spaces, possessive 's is dropped, contraction apostrophes are
' kept as curly quotes and other apostrophes are removed, and then words are extracted space by
' space. Reusing one collection across calls accumulates the counts.
Option Explicit On

Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

Public Module modWordcount

    Public Sub BreakAndHash(colHash As clsCollection(Of HashRec), StringtoHash As String)
        Dim s As String
        Dim e As Integer
        Dim i As Integer
        Dim j As HashRec

        Try
            If Len(StringtoHash) = 0 Then Exit Sub

            'First let's convert the em-dash and en-dash characters to spaces
            StringtoHash = Replace(StringtoHash, vbCrLf, " ")
            StringtoHash = Replace(StringtoHash, vbCr, " ")
            StringtoHash = Replace(StringtoHash, vbLf, " ")
            StringtoHash = Replace(StringtoHash, vbTab, " ")
            StringtoHash = Replace(StringtoHash, "=", " ")
            StringtoHash = Replace(StringtoHash, ",", " ")
            StringtoHash = Replace(StringtoHash, "*", " ")
            StringtoHash = Replace(StringtoHash, "-", " ")
            StringtoHash = Replace(StringtoHash, ascii_MDash, " ")
            StringtoHash = Replace(StringtoHash, ascii_NDash, " ")
            ' Curly quotes are made straight first, so both forms go through the same contraction
            ' rules below.
            StringtoHash = Replace(StringtoHash, ascii_FancyLeftQuote, "'")
            StringtoHash = Replace(StringtoHash, ascii_FancyRightQuote, "'")

            'Next, remove possessives and contractions
            StringtoHash = Replace(StringtoHash, "'s", "")
            ' These contractions get a curly quote back, so the later removal of straight
            ' apostrophes leaves them intact; a name such as O'Brien becomes OBrien.
            StringtoHash = Replace(StringtoHash, "'ve", ascii_FancyRightQuote & "ve")
            StringtoHash = Replace(StringtoHash, "'t", ascii_FancyRightQuote & "t")
            StringtoHash = Replace(StringtoHash, "'ll", ascii_FancyRightQuote & "ll")

            'Next, remove all standard apostrophes
            StringtoHash = Replace(StringtoHash, "'", "")

            StringtoHash = Globals.modGlobals.cText.RemoveDblSpaces(StringtoHash)

            e = 1
            Do
                i = e
                ' Each pass starts at the previous space. When InStr returns 0, the rest of the
                ' string is the last word and the loop ends, and a trailing space yields an empty
                ' token that is skipped.
                e = InStr(i + 1, StringtoHash, " ", CompareMethod.Text)
                If e > 0 Then
                    s = Trim$(Mid$(StringtoHash, i, e - i + 1))
                ElseIf e = 0 Then
                    s = Trim$(Mid$(StringtoHash, i))
                Else
                    s = ""
                End If
                s = CleanThisWord(s).Trim()
                If s <> "" Then
                    If colHash.Contains(s) Then
                        j = colHash.Item(s)
                        j.Count += 1
                        ' Removing the record and re-adding it under the same key stores the
                        ' incremented record back.
                        colHash.Remove(s)
                    Else
                        j.Word = s
                        j.Count = 1
                    End If
                    colHash.Add(j, s, Nothing, Nothing)
                End If
            Loop Until e = 0
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Function CleanThisWord(ByVal Word As String) As String
        CleanThisWord = Globals.modGlobals.cText.RemoveAllPunctuation(Word)
    End Function

End Module
