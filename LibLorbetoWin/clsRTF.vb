Imports LibLorbeto
Imports LibLorbetoWin.Globals

Public Class clsRTF
    Inherits LibLorbeto.clsRTF
    Implements LibLorbeto.IRTF

    Private RTB As RichTextBox = New RichTextBox

    Public Function PassThroughRichTextBox(ByVal strRTF As String) As String Implements IRTF.PassThroughRichTextBox

        'can use RTB here to store it in RTF format ... then export it as ... hmm

        Try
            ' Text that is not valid RTF is stored as plain text instead, so the result is always
            ' RTF.
            RTB.Rtf = strRTF
        Catch ex As Exception
            RTB.Text = strRTF
        End Try

        ' Under Mono the box's RTF ends in a \par that adds an empty line where it is set again.
        Return LibLorbetoControls.RichTextBoxUndo.WithoutLastPar(RTB.Rtf)

    End Function

    Public Sub New()
        MyBase.New()
        cLog.Add("Connecting WINDOWS Rtf handler in LibLorbetoWin.clsRTF wrapper.")
        ' Each new instance replaces the global handler, so the last one constructed is used.
        LibLorbeto.Globals.modGlobals.RTF_Handler = Me
    End Sub

End Class
