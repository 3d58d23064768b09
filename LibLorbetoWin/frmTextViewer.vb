''' <summary>
''' Shows text in a box, with the caret at the start and nothing selected.
''' </summary>
Public Class frmTextViewer

    Private Sub frmTextViewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Public Sub DataToForm(strText As String)
        TextBox1.Text = strText
        TextBox1.Select(0, 0)
    End Sub


End Class
