Imports System.Drawing
Imports System.Text.RegularExpressions

''' <summary>
''' Takes marking colours (spelling, names) back out of RTF by editing its colour table.
''' </summary>
Public Module modResetColours

    ''' <summary>The entries of the RTF colour table, index 0 first, or Nothing when there is none.</summary>
    Private Function ColourTable(Rtf As String, ByRef TableStart As Integer, ByRef TableEnd As Integer) As List(Of String)
        TableStart = Rtf.IndexOf("{\colortbl")
        If TableStart < 0 Then Return Nothing
        TableEnd = Rtf.IndexOf("}"c, TableStart)
        If TableEnd < 0 Then Return Nothing
        Dim Body As String = Rtf.Substring(TableStart + "{\colortbl".Length, TableEnd - TableStart - "{\colortbl".Length)
        Dim Entries As New List(Of String)(Body.Split(";"c))
        ' The text after the last ";" is not an entry.
        Entries.RemoveAt(Entries.Count - 1)
        Return Entries
    End Function

    Private Function EntryIs(Entry As String, Colour As Color) As Boolean
        Dim M As Match = Regex.Match(Entry, "\\red(\d+)\s*\\green(\d+)\s*\\blue(\d+)")
        Return M.Success AndAlso CInt(M.Groups(1).Value) = Colour.R AndAlso CInt(M.Groups(2).Value) = Colour.G AndAlso CInt(M.Groups(3).Value) = Colour.B
    End Function

    ''' <summary>
    ''' Text drawn in Colour goes back to the default text colour (\cf0).
    ''' </summary>
    Public Function ResetSpecificTextColour(Converter As LibLorbetoWin.clsRTF, Rtf As String, Colour As Color) As String
        Dim TableStart, TableEnd As Integer
        Dim Entries As List(Of String) = ColourTable(Rtf, TableStart, TableEnd)
        If Entries Is Nothing Then Return Rtf
        Dim Body As String = Rtf.Substring(TableEnd)
        For i As Integer = 1 To Entries.Count - 1
            If EntryIs(Entries(i), Colour) Then Body = Regex.Replace(Body, "\\cf" & i & "(?![0-9])", "\cf0")
        Next
        Return Converter.PassThroughRichTextBox(Rtf.Substring(0, TableEnd) & Body)
    End Function

    ''' <summary>
    ''' Every coloured text goes to Colour: each colour table entry is set to it.
    ''' </summary>
    Public Function ResetAllTextColours(Converter As LibLorbetoWin.clsRTF, Rtf As String, Colour As Color) As String
        Dim TableStart, TableEnd As Integer
        Dim Entries As List(Of String) = ColourTable(Rtf, TableStart, TableEnd)
        If Entries Is Nothing Then Return Rtf
        Dim NewEntry As String = "\red" & Colour.R & "\green" & Colour.G & "\blue" & Colour.B
        Dim Table As New System.Text.StringBuilder("{\colortbl")
        For i As Integer = 0 To Entries.Count - 1
            ' An empty first entry is the automatic colour and stays as it is.
            Table.Append(If(i = 0 AndAlso Entries(i).Trim = "", "", NewEntry)).Append(";")
        Next
        Return Converter.PassThroughRichTextBox(Rtf.Substring(0, TableStart) & Table.ToString & Rtf.Substring(TableEnd))
    End Function

End Module
