' Adds a Windows Forms helper to the base text class that selects all text in a TextBox and logs
' any exception instead of throwing it.
Option Explicit On
Option Strict On
Option Infer Off
Imports LibLorbetoWin.Globals.modGlobals

Public Class clsText
    Inherits LibLorbeto.clsText

    Public Sub New()
        Mybase.New()
    End Sub

    Public Sub HighlightText(ByVal TextControl As TextBox)
        Try
            TextControl.SelectAll()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
End Class
