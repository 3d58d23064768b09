''' <summary>
''' RTF helpers for text assembled outside the editor.
''' </summary>
Public Module modRTFSubs

    ''' <summary>
    ''' Gives the paragraphs of Rtf the editor's paragraph spacing, so the text reads as it does
    ''' in the editor.
    ''' </summary>
    Public Function ReformatRTFParaF(Converter As LibLorbetoWin.clsRTF, Rtf As String) As String
        Return Converter.SetParaSpacing(Rtf, CurrentParaSpacing)
    End Function

End Module
