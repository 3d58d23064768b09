Imports LibLorbeto
Imports LibLorbeto.Globals

Public Module modFormatting

    ''' <summary>
    ''' Other-format blocks are always stripped, while comments go only when RemoveComments is True.
    ''' </summary>
    Public Function RemoveRawCode(StringtoStrip As String, RemoveComments As Boolean) As String

        ' The case is ignored here, so "<HTML>..." empties the whole string just as "<html>..."
        ' does.
        If StringtoStrip.ToLower.StartsWith("<html>") Then StringtoStrip = ""

        If StringtoStrip.ToLower.StartsWith("<tex>") Then StringtoStrip = ""

        Dim colOptions As String() = {"tex", "htm", "rtf", "rtfimg", "rtfurl"}

        For Each strOption As String In colOptions
            StringtoStrip = cXML.StripBetweenTagsF(StringtoStrip, "<" & strOption, "/" & strOption & ">")
        Next

        If RemoveComments Then StringtoStrip = cXML.StripBetweenTagsF(StringtoStrip, "/*", "*/")

        Return StringtoStrip
    End Function

End Module
