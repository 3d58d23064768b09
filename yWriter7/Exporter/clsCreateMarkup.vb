' Writes every scene of every record as raw markup, each followed by its Markup divider, under a
' one-line header naming the book title and author from the first record. Chapter titles are not
' written. ExportMarkup logs and refuses an empty record list; an exception while building is
' logged and gives "", which ExportMarkup reports as False without writing.
Imports LibLorbeto
Imports LibLorbetoWin.Globals
Imports LibYW7

Namespace Exporter

    Public Class clsCreateMarkup
        Const DocumentType As LibYW7.eGenerateType = LibYW7.eGenerateType.Markup

        Public Function ExportMarkup(OutputRecords As List(Of clsOutputRecord), CurrentRecipe As clsRecipe, OutputFile As String) As Boolean
            If OutputRecords.Count = 0 Then
                LogNoRecords(OutputFile)
                Return False
            End If
            Dim Markup As String = CreateMarkup(OutputRecords)
            If Markup = "" Then Return False

            cFile.WriteUnicodeForced(OutputFile, Markup)
            Return True

        End Function

        Private Function CreateMarkup(OutputRecords As List(Of clsOutputRecord)) As String
            Try
                ' Repeats the empty check so OutputRecords(0) below cannot fail when this is
                ' called directly.
                If OutputRecords.Count = 0 Then Return ""
                Dim M As clsOutputRecord = OutputRecords(0)
                Dim SectionBreak As String
                Dim DB As New System.Text.StringBuilder
                'Markup file
                DB.AppendLine("yWriter MARKUP export of " & M.BookTitle & " by " & M.AuthorName)
                DB.AppendLine()

                For Each Record As clsOutputRecord In OutputRecords
                    For SceneCount As Integer = 0 To Record.Content.Count - 1
                        ' A divider follows every scene, the last included.
                        SectionBreak = Record.SceneDivider(DocumentType, SceneCount)
                        Dim SceneRecord As clsContentRecord = Record.Content(SceneCount)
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


    End Class

End Namespace
