''' <summary>
''' Dialog form with Cancel and OK buttons whose click handlers take no action.
''' </summary>
Public Class frmChapterPrintSetup
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
    End Sub
End Class
