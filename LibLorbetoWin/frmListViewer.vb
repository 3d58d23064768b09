''' <summary>
''' A window that lists lines of output (export results, errors, checker messages) as they come.
''' </summary>
Public Class frmListViewer

    Public Sub DataToForm(strLine As String)
        ListBox1.Items.Add(strLine)
        ' Keeps the newest line in view.
        ListBox1.TopIndex = ListBox1.Items.Count - 1
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Close()
    End Sub

End Class
