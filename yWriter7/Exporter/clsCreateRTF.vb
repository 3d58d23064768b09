' Assembles one markup string for the whole export, converts it with cRTF.MarkupToRTF using the
' editor font name and size from settings, and writes the result in code page 1252. Each record
' opens with blank lines and a [c][b]-tagged title unless the title starts with "@" or a suppress
' flag is set, then lists every scene with its RTF divider. An empty list is logged and returns
' False, as does any exception.
Imports System.IO
Imports LibLorbeto
Imports LibLorbetoWin.Globals
Imports LibYW7

Namespace Exporter
    Public Class clsCreateRTF

        Const DocumentType As LibYW7.eGenerateType = LibYW7.eGenerateType.rtf

        Public Function ExportRTF(OutputRecords As List(Of clsOutputRecord), OutputFile As String) As Boolean
            Try
                If OutputRecords.Count = 0 Then
                    LogNoRecords(OutputFile)
                    Return False
                End If

                Dim DefaultFont As String = cSettings.sGet("EditorFontName", "Segoe UI")
                Dim DefaultFontSize As Single = cSettings.sGet("EditorFontSize", 10.0F)
                Dim DB As New System.Text.StringBuilder
                Dim StrChapterTitle As String
                For Each Record As clsOutputRecord In OutputRecords
                    DB.AppendLine()
                    DB.AppendLine()
                    DB.AppendLine()

                    StrChapterTitle = Record.ChapterTitle

                    ' The "@#" test comes first because those titles also start with "@";
                    ' SuppressBreak drops the chapter opening entirely.
                    If StrChapterTitle.StartsWith("@#") OrElse Record.SuppressBreak Then
                        ' Skip anything which should not be in the export
                    ElseIf StrChapterTitle.StartsWith("@") OrElse Record.SuppressTitle Then
                        ' Add special chapter mark needed for Vellum
                        DB.AppendLine("<p class='chapter'>&nbsp;</b></p>")
                    Else
                        DB.AppendLine("[c][b]" & StrChapterTitle & "[/b][/c]")
                        DB.AppendLine()
                        DB.AppendLine()
                        DB.AppendLine()
                        DB.AppendLine()
                        DB.AppendLine()
                    End If

                    For SceneCount As Integer = 0 To Record.Content.Count - 1
                        Dim SceneRecord As clsContentRecord = Record.Content(SceneCount)
                        Dim sectionBreak As String = Record.SceneDivider(DocumentType, SceneCount)
                        DB.AppendLine(SceneRecord.CurrentContent)
                        DB.AppendLine(sectionBreak)
                    Next
                    ' An inline RTF page-break block closes every chapter, the last included, so
                    ' each following chapter starts on a new page.
                    DB.AppendLine("<rtf \pard \page \widowctrl \par /rtf>")
                Next

                Dim rtf As String = cRTF.MarkupToRTF(DB.ToString, New LibLorbeto.RTB.Font(DefaultFont, DefaultFontSize))
                ' Use regular StreamWriter without BOM for RTF export
                Using Writer As New StreamWriter(OutputFile, False, System.Text.Encoding.GetEncoding(1252))
                    Writer.Write(rtf)
                End Using
                Return True
            Catch ex As Exception
                ErrorLog.Add("ExportRTF: " & ex.Message)
                Return False
            End Try
        End Function

    End Class
End Namespace
