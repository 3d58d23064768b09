' Shared exporter state: markup constants for RTF and LaTeX output, inline TeX delimiters, a
' placeholder generator, and one module-wide instance of each output generator, plus an error log
' and debug buffer visible to any code using the module.
Imports LibLorbeto
Imports LibLorbetoWin
Imports LibYW7

Namespace Exporter
Public Module modGlobals


    Public Const RTFPageBreak = "\pard \page \widowctrl \par"
    Public Const RTFPageBreakWrapped = "<rtf \pard \page \widowctrl \par /rtf>"
    Public Const SuppressPageNumsLatexCode = "\thispagestyle{empty}"

    Public Const EOLMarkerLatex = "[EOL!$]"
    Public Const TexInlineStart As String = "<TEX"
    Public Const TexInlineEnd As String = "/TEX>"

    Public InlineCodeTemplate As String = "INCLUDE@MARKER"
    ''' <summary>
    ''' Puts the index where the @ sits, so index 3 gives INCLUDE3MARKER. InlineCodeTemplate is a
    ''' public field, so changing it changes every later placeholder.
    ''' </summary>
    Public Function MakePlaceHolder(ByVal Index As Integer) As String
        Return Replace(InlineCodeTemplate, "@", Index.ToString)
    End Function

    ''' <summary>
    ''' Module-level list, so its entries outlive any single export call.
    ''' </summary>
    Public ErrorLog As New List(Of String)

    Public cCreateLatex As New clsCreateLatex
    Public cCreateHTML As New clsCreateHTML
    Public cCreateDocX As New clsCreateDocX
    Public cCleanup As New clsCleanup
    Public cCreateMarkup As New clsCreateMarkup
    Public cCreateText As New clsCreatePlainText
    Public cCreateRTF As New clsCreateRTF
    Public cIncludes As New clsIncludes
    Public cCreateEpub As New clsCreateEpub

    Public sbGlobalDebug As New System.Text.StringBuilder

End Module
End Namespace
