' Holds word pairs that swap words in a sentence for substitute spellings, read from and written
' to a text file with one "original,new" pair per line. LoadWords and AddWordPair fill Words,
' SaveWords writes it back, and SetPronunciation applies every pair in turn. Words stays Nothing
' until the first load or add.
Imports System.Text.RegularExpressions
Imports LibLorbeto
Imports LibLorbetoWin.Globals

Namespace MelroRen
Public Class clsDict

    Public Words As clsCollection(Of clsWordPair)

    Public ReadOnly Property WordCount As Integer
        Get
            If Words Is Nothing Then Return 0
            Return Words.Count()
        End Get
    End Property

    Public Sub AddWordPair(WordPair As clsWordPair)
        If Words Is Nothing Then Words = New clsCollection(Of clsWordPair)
        Words.Add(WordPair)

    End Sub

    ''' <summary>
    ''' Removes only the first pair whose OriginalWord matches according to cText.StringsEqual.
    ''' Exiting right after Remove keeps the loop from reading positions that have shifted down.
    ''' </summary>
    Public Sub DeleteWordPair(Original As String)
        With Words
            For i As Integer = 1 To .Count
                If cText.StringsEqual(Words(i).OriginalWord, Original) Then
                    .Remove(i)
                    Exit Sub
                End If
            Next
        End With

    End Sub

    Public Function SetPronunciation(Sentence As String) As String

        If Words Is Nothing Then Return Sentence

        Try
            Dim options As RegexOptions = RegexOptions.IgnoreCase

            For Each wordPair As clsWordPair In Words

                ' This case-insensitive check skips the regex for words that do not appear in the
                ' sentence.
                If Sentence.IndexOf(wordPair.OriginalWord, StringComparison.OrdinalIgnoreCase) >= 0 Then

                    ' The \b anchors match whole words only, so a pair for "read" changes "Read
                    ' it" (IgnoreCase) but not "bread". NewWord is a Regex replacement string, so
                    ' $ sequences in it act as substitutions. Later pairs see the output of
                    ' earlier ones.
                    Sentence = Regex.Replace(Sentence, "\b" & Regex.Escape(wordPair.OriginalWord) & "\b", wordPair.NewWord, options)
                End If
            Next

            Return Sentence
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Return Sentence
        End Try
    End Function

    Public Sub LoadWords(Datapath As String, Dictfile As String)
        On Error GoTo L0

        Dim strRead As String
        Dim cWordPair As clsWordPair
        Dim fileNum As Integer
        Dim fullpath As String

        ' ClearWords leaves Words as Nothing, so a fresh collection is made here; a missing file
        ' therefore gives an empty list rather than Nothing.
        ClearWords()
        Words = New clsCollection(Of clsWordPair)

        fullpath = IO.Path.Combine(Datapath, Dictfile)
        If Not cFile.FileExists(fullpath) Then Exit Sub

        fileNum = FreeFile()
        FileOpen(fileNum, fullpath, OpenMode.Input)

        Do While Not EOF(fileNum)
            strRead = LineInput(fileNum)

            If InStr(strRead, ",") <> 0 Then
                cWordPair = New clsWordPair()
                ' Splits at the first comma only: "a,b,c" gives OriginalWord "a" and NewWord
                ' "b,c". Lines without a comma are skipped.
                cWordPair.OriginalWord = Left(strRead, InStr(strRead, ",") - 1)
                cWordPair.NewWord = CStr(Mid(strRead, InStr(strRead, ",") + 1))
                Words.Add(cWordPair)
            End If
        Loop

        FileClose(fileNum)
        Exit Sub
' On a read error, the pairs read so far stay in Words.
L0:
        FileClose(fileNum)

    End Sub

    Public Sub SaveWords(Datapath As String, Dictfile As String)
        On Error GoTo L0

        Dim i As Integer
        Dim fileNum As Integer
        Dim fullpath As String

        fileNum = FreeFile()
        fullpath = IO.Path.Combine(Datapath, Dictfile)
        FileOpen(fileNum, fullpath, OpenMode.Output)

        With Words
            For i = 1 To WordCount
                ' Output mode overwrites the file, and both words are trimmed so spaces around the
                ' comma are not saved.
                PrintLine(fileNum, LTrim(RTrim(Words(i).OriginalWord)) & "," & LTrim(RTrim(Words(i).NewWord)))
            Next
        End With

        FileClose(fileNum)
        Exit Sub
L0:
        FileClose(fileNum)
        cLog.AddAction(Err.Description & " (" & Err.Number & ")", System.Reflection.MethodBase.GetCurrentMethod)

    End Sub

    Public Sub ClearWords()
        ' Errors are ignored and Words still ends as Nothing, which WordCount and SetPronunciation
        ' treat as an empty list.
        On Error Resume Next

        If Words Is Nothing Then Exit Sub

        While Words.Count() > 0
            Words.Remove(1)
        End While

        Words = Nothing
    End Sub
End Class
End Namespace
