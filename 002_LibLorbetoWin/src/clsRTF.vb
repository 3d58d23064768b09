Imports LibLorbetoWin.Globals

Public Class clsRTF

    Inherits LibLorbeto.clsRTF
    Implements LibLorbeto.IRTF

    ''' <summary>
    ''' This is a backdoor so that later something else can pass its rich text through the RichTextBox to make
    ''' sure that there are no errors in the RTF. I adapted it from the stock handler. This should never be called though
    ''' </summary>
    Public Function PassThroughRichTextBox(strRTF As String) As String Implements LibLorbeto.IRTF.PassThroughRichTextBox
        Using Rtb As New RichTextBox
        Try

            ' Setting Rtf makes the control parse the string and throws on malformed RTF, so the
            ' fallback loads it as plain text. Either way the control's own regenerated RTF is
            ' returned.
            Rtb.Rtf = strRTF
        Catch ex As Exception
            Rtb.Text = strRTF
        End Try
        Return Rtb.Rtf
        End Using
    End Function
    'Below is the only things that needs to change in our code to use this
    ' the next block is so I can jump to the above easily
    Sub New()
        ' Each new instance replaces the core library's shared RTF_Handler; modGlobals creates one
        ' as cRTF.
        cLog.Add("Connecting WINDOWS Rtf handler in LibLorbetoWin.clsRTF wrapper.")
        'This might need dynamic casting but I will potentially remove that
        LibLorbeto.Globals.modGlobals.RTF_Handler = Me
    End Sub


End Class
