' Builds a line of text from measured words: each clsWord holds its text, width and formatting
' flags, and clsSentence collects them while keeping a running width and a joined string in step
' with its word collection. Words go in through Add and the last one can be trimmed with
' TrimLastWord, which then rebuilds the string; enumerating a sentence yields its words in order.
Option Explicit On
Option Infer Off
Imports LibLorbetoWin.Globals
Namespace MelroRen
Public Class clsSentence
    Implements IEnumerable

    ' Full sentence and width
    Public colWords As New Collection
    ''' <summary>
    ''' Words are joined with no separator, so spaces must already be part of each word's text.
    ''' </summary>
    Private SBSentence As New System.Text.StringBuilder
    Public Width As Single = 0

    ' Misc info
    Public Centered As Boolean
    Public Indented As Boolean
    Public EOP As Boolean

    ''' <summary>
    ''' Indented and EOP are left as they are.
    ''' </summary>
    Public Sub Clear()
        Centered = False
        Width = 0
        colWords.Clear()
        SBSentence.Clear()
    End Sub
    Public Sub RemoveIndent()
        If Indented Then Indented = False
    End Sub
    Public Sub Add(ByRef cWord As clsWord)
        colWords.Add(cWord)
        Width += cWord.Width
        ' One centered word marks the whole sentence centered; Add never sets it back to False.
        If cWord.Centered Then
            Centered = True
        End If
        SBSentence.Append(cWord.Word)
    End Sub
    Private Sub RebuildSentence()
        SBSentence.Clear()
        For Each w As clsWord In colWords
            SBSentence.Append(w.Word)
        Next
    End Sub
    Public ReadOnly Property Sentence() As String
        Get
            Sentence = SBSentence.ToString
            Exit Property
        End Get
    End Property
    Public Sub TrimLastWord(ByVal SpaceWidth As Single)
        Try
            If colWords.Count > 0 Then
                Dim w As clsWord = colWords(colWords.Count)
                If w.Word.EndsWith(" ") Then
                    ' Trim also strips leading whitespace, yet only one SpaceWidth is removed,
                    ' from both the word and the sentence so they stay in agreement, e.g. word 40
                    ' and sentence 120 with SpaceWidth 5 become 35 and 115.
                    w.Word = w.Word.Trim()
                    w.Width -= SpaceWidth
                    Width -= SpaceWidth
                    RebuildSentence()
                End If
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = colWords.GetEnumerator
    End Function
End Class
Public Class clsWord
    Public Word As String = ""
    Public Width As Single = 0
    Public Style As FontStyle = FontStyle.Regular
    Public Centered As Boolean
    Public EOL As Boolean
    Public HasDash As Boolean
    Public HasSpace As Boolean
    Public Split As Boolean
    Public Sub SetToBlank()
        Word = ""
        Width = 0
    End Sub
    Public Sub New()
        MyBase.New()
        Word = ""
        Width = 0
        Style = FontStyle.Regular
    End Sub
    Public Sub New(ByVal strWord As String)
        MyBase.New()
        Word = ""
        Width = 0
        Style = FontStyle.Regular
        Word = strWord
    End Sub
    Public Sub New(ByVal strWord As String, ByVal Formatting As FontStyle)
        MyBase.New()
        Word = ""
        Width = 0
        Style = FontStyle.Regular
        Word = strWord
        Style = Formatting
    End Sub
End Class
Public Class clsWordPair
    Public OriginalWord As String
    Public NewWord As String
    Public Enabled As Boolean = True
    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace
