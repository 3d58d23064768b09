' Prepares exporter markup for one output format: for RTF it first turns [pb] and <rtfbreak> into
' inline RTF page-break blocks, then unwraps the blocks tagged for the chosen format and passes
' every other tag's markers to cXML.StripBetweenTagsF. Export types with no mapped extension leave
' strExt empty, so all five tags are stripped; epub and mobi are never unwrapped by any type.
Option Compare Text

Imports LibLorbetoWin.Globals

Namespace Exporter

    Public Class clsCleanup

        Public Function ClearUnwanted(strMarkup As String, ExportType As LibYW7.eGenerateType) As String
            Dim strExt As String = ""
            Select Case ExportType
                Case LibYW7.eGenerateType.html
                    strExt = "htm"
                Case LibYW7.eGenerateType.rtf
                    strExt = "rtf"
                Case LibYW7.eGenerateType.latex
                    strExt = "tex"
            End Select

            If String.Equals(strExt, "rtf", StringComparison.OrdinalIgnoreCase) Then
                strMarkup = Replace(strMarkup, "[pb]", "<rtf \pard \page \widowctrl \par /rtf>")
                strMarkup = Replace(strMarkup, "<rtfbreak>", "<rtf \pard \page \widowctrl \par /rtf>")
            End If

            ' Keep the code for the current export type, strip the rest
            Dim Tags() As String = {"tex", "rtf", "htm", "epub", "mobi"}
            For Each Tag As String In Tags
                If String.Equals(Tag, strExt, StringComparison.OrdinalIgnoreCase) Then
                    ' Only the markers are removed, e.g. "<rtf \pard \page \widowctrl \par /rtf>"
                    ' leaves " \pard \page \widowctrl \par " in place.
                    strMarkup = Replace(strMarkup, "<" & Tag, "")
                    strMarkup = Replace(strMarkup, "/" & Tag & ">", "")
                Else
                    strMarkup = cXML.StripBetweenTagsF(strMarkup, "<" & Tag, "/" & Tag & ">")
                End If
            Next
            Return strMarkup
        End Function

    End Class

End Namespace
