' Holds the lines of one laid-out page in order and renders them as text, one line per sentence.
Imports System.Text
Imports LibLorbeto

Namespace MelroRen
Public Class clsPage
    Implements IEnumerable

    Public PageNum As Integer = 0
    Public colSentences As New clsCollection(Of clsSentence)
    ''' <summary>
    ''' Cumulative character offset of the end of this page, set by clsLex.RecalcPageLoc; Clear
    ''' leaves it unchanged.
    ''' </summary>
    Public CharLast As Integer

    Public Sub Clear()

        colSentences.Clear()

        PageNum = 0
    End Sub

    ReadOnly Property SentenceCount() As Integer
        Get
            Return colSentences.Count()
        End Get
    End Property

    Public Sub RemoveLastSentence()
        ' Does nothing on an empty page; positions run from 1, so Count is the last line.
        If colSentences.Count() > 0 Then colSentences.Remove(colSentences.Count())
    End Sub

    Public Sub Add(ByRef cSentence As clsSentence)
        colSentences.Add(cSentence)
    End Sub
    Public Function Text() As String
        Dim strSentences As New StringBuilder

        For Each cSentence As clsSentence In colSentences
            ' AppendLine ends every line, the last one included, with a newline, and these
            ' newlines count toward the CharLast totals.
            strSentences.AppendLine(cSentence.Sentence)
        Next

        Return strSentences.ToString
    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = colSentences.GetEnumerator
    End Function
End Class
End Namespace
