' Voice and pitch picker that reports changes through the ChangedVoice and ChangedPitch events
' instead of storing them. Load fills the engine combo from a talker and selects the first entry,
' which raises ChangedVoice. When the user closes the form, it is only hidden, so the same
' instance and its selections can be shown again.
Namespace PeldaTor
Public Class frmConfig

    Public Event ChangedPitch(NewPitch As Integer)
    Public Event ChangedVoice(NewVoice As String)

    Private Sub frmConfig_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            ' Cancelling applies only to user closes; other reasons, such as application exit,
            ' still close the form.
            e.Cancel = True
            Me.Hide()
            Application.DoEvents()
        End If
    End Sub

    Private Talker As clsTalker


    Private Sub frmConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Talker = New clsTalker
            Talker.FillEngine(cmbEngine)

            If cmbEngine.Items.Count > 0 Then
                cmbEngine.SelectedIndex = 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub cmbEngine_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEngine.SelectedIndexChanged
        RaiseEvent ChangedVoice(cmbEngine.Text)
    End Sub

    Public Sub SetToVoice(NewVoice As String)
        ' FindStringExact returns -1 for no match, which clears the selection; any change of index
        ' raises ChangedVoice.
        cmbEngine.SelectedIndex = cmbEngine.FindStringExact(NewVoice)
    End Sub

    Public Sub SetToPitch(NewPitch As Integer)
        Try
            ' Values outside Minimum..Maximum throw and are ignored, leaving the old value.
            ' Setting Value does not raise Scroll, so ChangedPitch is not raised.
            TrackBar1.Value = NewPitch
        Catch ex As Exception
            'DoNothing
        End Try
    End Sub

    Private Sub TrackBar1_Scroll(sender As Object, e As EventArgs) Handles TrackBar1.Scroll
        RaiseEvent ChangedPitch(TrackBar1.Value)
    End Sub
End Class
End Namespace
