Imports LibLorbetoWin
Imports Xunit

Public Class ShowErrorTests
    ' After any error message the user closes the error window and goes on working in the window beneath.
    <Fact>
    Public Sub CloseButton_EndsTheDialogAndGivesBackTheMainWindow()
        Dim MainEnabled As Boolean
        Using Main As New Form
            AddHandler Main.Shown,
                Sub()
                    Dim ErrorForm As New frmShowError
                    AddHandler ErrorForm.Shown, Sub() ErrorForm.BeginInvoke(Sub() CType(ErrorForm.Controls.Find("cmdExit", True)(0), Button).PerformClick())
                    ErrorForm.ShowError("Export failed", Reflection.MethodBase.GetCurrentMethod, "")
                    MainEnabled = Main.Enabled
                    Application.ExitThread()
                End Sub
            Application.Run(Main)
        End Using
        Assert.True(MainEnabled)
    End Sub
End Class
