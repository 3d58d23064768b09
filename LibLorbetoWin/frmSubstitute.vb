Partial Public Class frmSubstitute

    Private Sub frmSubstitute_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        ' Trimming rejects blank or whitespace-only entries in either box.
        If txtLookfor.Text.Trim.Length = 0 _
                Or txtReplaceWith.Text.Trim.Length = 0 Then

            MsgBox("Search and replace terms must both be specified")
            Exit Sub

        End If

        ' The check compares the untrimmed text, so "a" and " a" count as different terms.
        If txtLookfor.Text = txtReplaceWith.Text Then

            MsgBox("The terms cannot be identical")
            Exit Sub

        End If

        ' OK is set only after both checks pass, and the form is hidden rather than disposed, so
        ' the caller can still read the terms.
        DialogResult = DialogResult.OK
        Hide()

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        ' Cancel skips validation.
        DialogResult = DialogResult.Cancel
        Hide()

    End Sub
End Class
