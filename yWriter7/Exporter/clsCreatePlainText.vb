' Writes a plain-text export: a header line with the first record's book title and author, then
' each scene's current content followed by its text divider, with no chapter headings. ExportText
' logs and refuses an empty list and writes the result only when it is non-empty.
Imports LibLorbeto
Imports LibLorbetoWin.Globals
Imports LibYW7

Namespace Exporter
    Public Class clsCreatePlainText
        Const DocumentType As LibYW7.eGenerateType = LibYW7.eGenerateType.text

        Private Function CreateText(OutputRecords As List(Of clsOutputRecord)) As String
            Try
                ' Relies on ExportText's count check; on an empty list this index throws, the
                ' error is logged and "" comes back.
                Dim M As clsOutputRecord = OutputRecords(0)
                Dim SectionBreak As String
                Dim DB As New System.Text.StringBuilder
                DB.AppendLine("yWriter TEXT export of " & M.BookTitle & " by " & M.AuthorName)
                DB.AppendLine()

                For Each OR_Rec As clsOutputRecord In OutputRecords
                    For SceneCount As Integer = 0 To OR_Rec.Content.Count - 1
                        SectionBreak = OR_Rec.SceneDivider(DocumentType, SceneCount)
                        Dim SceneRecord As clsContentRecord = OR_Rec.Content(SceneCount)
                        DB.AppendLine(SceneRecord.CurrentContent)
                        DB.AppendLine(SectionBreak)
                    Next
                Next
                Return DB.ToString
            Catch ex As Exception
                ErrorLog.Add(System.Reflection.MethodBase.GetCurrentMethod().Name & ":" & ex.Message)
                Return ""
            End Try
        End Function

        Public Function ExportText(OutputRecords As List(Of clsOutputRecord), CurrentRecipe As clsRecipe, OutputFile As String) As Boolean
            If OutputRecords.Count = 0 Then
                LogNoRecords(OutputFile)
                Return False
            End If
            Dim TXT As String = CreateText(OutputRecords)
            ' An empty string means building failed and was logged, so no file is written.
            If TXT = "" Then Return False

            cFile.WriteUnicodeForced(OutputFile, TXT)
            Return True
        End Function
    End Class

End Namespace
