''' <summary>
''' The ebook-only handling of a scene's markup before it becomes HTML.
''' </summary>
Public Class clsEbookSubs

    ''' <summary>
    ''' Parsed gets the markup without control characters (other than tab and line ends), which
    ''' EPUB readers reject; Report tells how many were removed.
    ''' </summary>
    Public Sub EpubAndMobiConvert(P As clsProject, Markup As String, ByRef Report As String, ByRef Parsed As String)
        Dim sb As New System.Text.StringBuilder(Markup.Length)
        Dim Removed As Integer = 0
        For Each c As Char In Markup
            If AscW(c) < 32 AndAlso c <> vbTab AndAlso c <> vbCr AndAlso c <> vbLf Then
                Removed += 1
            Else
                sb.Append(c)
            End If
        Next
        Parsed = sb.ToString
        Report = If(Removed = 0, "", Removed & " control characters removed")
    End Sub
End Class
