Imports LibLorbetoWin.Globals

''' <summary>
''' Extends the base text class with a Windows Forms helper that selects a text box's entire
''' contents.
''' </summary>
Public Class clsText

    Inherits LibLorbeto.clsText

    ''' <summary>
    ''' Errors are logged, not thrown.
    ''' </summary>
    Public Sub HighlightText(ByVal TextControl As TextBox)
        Try

            ' A Nothing TextControl fails here and lands in the Catch below.
            TextControl.SelectAll()
        Catch ex As Exception
            ' Hands the exception and this method's reflection metadata to cLog.
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

End Class
