' Builds one bracket-markup string for the whole export and hands it to clsWriteDocX with the
' editor font name and size from settings. Each record gets blank lines, then a chh-styled chapter
' heading unless suppressed, then every scene followed by its divider. An empty record list is
' logged and returns False; any exception is logged and also returns False.
Imports LibLorbeto
Imports LibLorbeto.DocX
Imports LibLorbetoWin.Globals
Imports LibYW7

Namespace Exporter

    Public Class clsCreateDocX

        Const DocumentType As LibYW7.eGenerateType = LibYW7.eGenerateType.docx
        Private CW As New clsWriteDocX

        Public Function ExportDocX(OutputRecords As List(Of clsOutputRecord), OutputFile As String) As Boolean
            Try
                If OutputRecords.Count = 0 Then
                    LogNoRecords(OutputFile)
                    Return False
                End If
                Dim DB As New System.Text.StringBuilder
                Dim strFilename As String
                Dim SectionBreak As String
                strFilename = OutputFile

                Dim DefaultFont As String = cSettings.sGet("EditorFontName", "Segoe UI")
                Dim DefaultFontSize As Single = cSettings.sGet("EditorFontSize", 10.0F)

                For Each Record As clsOutputRecord In OutputRecords
                    DB.AppendLine()
                    DB.AppendLine()
                    DB.AppendLine()

                    ' A title starting with "@" never becomes a heading, and neither does one
                    ' whose record sets SuppressBreak or SuppressTitle.
                    If Not Record.ChapterTitle.StartsWith("@#") AndAlso
                       Not Record.SuppressBreak AndAlso
                       Not Record.ChapterTitle.StartsWith("@") AndAlso
                       Not Record.SuppressTitle Then
                        DB.AppendLine("[style=chh]" & Record.ChapterTitle & "[/style]")
                        DB.AppendLine()
                        DB.AppendLine()
                        DB.AppendLine()
                        DB.AppendLine()
                        DB.AppendLine()
                    End If

                    For SceneCount As Integer = 0 To Record.Content.Count - 1
                        Dim SceneRecord As clsContentRecord = Record.Content(SceneCount)
                        DB.AppendLine(SceneRecord.CurrentContent)
                        ' The record picks the divider by format and scene index; one follows
                        ' every scene, the last included.
                        SectionBreak = Record.SceneDivider(DocumentType, SceneCount)
                        DB.AppendLine(SectionBreak)
                    Next
                Next
                CW.WriteMarkup(DB.ToString, strFilename, DefaultFont, DefaultFontSize)
                Return True
            Catch ex As Exception
                ErrorLog.Add(System.Reflection.MethodBase.GetCurrentMethod().Name & ":" & ex.Message)
                Return False
            End Try
        End Function
    End Class

End Namespace
