' Sets a form's RightToLeft, then walks every nested control depth-first and resets each TextBox
' and RichTextBox, subclasses included, to Inherit so they follow their parent. Layout stays
' suspended for the whole pass.
Imports LibLorbeto.Globals

Public Class clsTextDirection

    Public Function SetTextDirection(F As Form, RightToLeftSetting As RightToLeft) As Boolean
        Dim C As Control
        F.SuspendLayout()
        Try
            F.RightToLeft = RightToLeftSetting
            For Each C In F.Controls
                SetSubControls(C)
            Next

        Catch ex As Exception
            modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        F.ResumeLayout()
        ' Returns True even when an exception was logged.
        Return True
    End Function
    Private Sub SetSubControls(Control As Control)
        For Each C As Control In Control.Controls
            SetSubControls(C)
        Next

        If TypeOf Control Is TextBox Then
            Control.RightToLeft = RightToLeft.Inherit
        End If
        If TypeOf Control Is RichTextBox Then
            Control.RightToLeft = RightToLeft.Inherit
        End If

    End Sub
End Class
