''' <summary>
''' Keeps raw HTML written in a scene between "&lt;HTM " and " /HTM&gt;" away from the markup
''' conversion: PreserveHtml puts a placeholder in place of each block, RestoreHTML puts it back.
''' </summary>
Public Class clsPreserveHTM
    Private Const OpenTag As String = "<HTM"
    Private Const CloseTag As String = "/HTM>"
    Private colBlocks As New List(Of String)

    ''' <summary>
    ''' With KeepTags the placeholder stands for the whole block, tags included; otherwise only for
    ''' the HTML between them.
    ''' </summary>
    Public Function PreserveHtml(Markup As String, KeepTags As Boolean) As String
        colBlocks.Clear()
        Dim Start As Integer = Markup.IndexOf(OpenTag, StringComparison.OrdinalIgnoreCase)
        While Start >= 0
            Dim Finish As Integer = Markup.IndexOf(CloseTag, Start + OpenTag.Length, StringComparison.OrdinalIgnoreCase)
            If Finish < 0 Then Exit While
            Finish += CloseTag.Length
            Dim Block As String = Markup.Substring(Start, Finish - Start)
            If Not KeepTags Then Block = Block.Substring(OpenTag.Length, Block.Length - OpenTag.Length - CloseTag.Length)
            Dim Marker As String = Placeholder(colBlocks.Count)
            colBlocks.Add(Block)
            Markup = Markup.Substring(0, Start) & Marker & Markup.Substring(Finish)
            Start = Markup.IndexOf(OpenTag, Start + Marker.Length, StringComparison.OrdinalIgnoreCase)
        End While
        Return Markup
    End Function

    Public Function RestoreHTML(Text As String) As String
        For i As Integer = colBlocks.Count - 1 To 0 Step -1
            Text = Text.Replace(Placeholder(i), colBlocks(i))
        Next
        Return Text
    End Function

    Private Function Placeholder(Index As Integer) As String
        Return "HTMBLOCK" & Index & "KEPT"
    End Function
End Class
