' Speech settings form that loads the saved voice and speed from cSettings, falling back to the
' talker's defaults, and saves them again on close. While it is open, voice and pitch changes are
' also raised as events. Every close saves both values, sets DialogResult to OK and hides the
' form, whatever the close reason.
Imports LibLorbetoWin.PeldaTor
Imports LibLorbetoWin.Globals
Public Class frmSpeechConfig

    Public Event ChangedPitch(NewPitch As Integer)
    Public Event ChangedVoice(NewVoice As String)

    ''' <summary>
    ''' Created along with the form, before Load runs, so Load can fill the combo and read the
    ''' default voice and speed.
    ''' </summary>
    Private Talker As New clsTalker

    Private Sub frmConfig_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        cSettings.sSet("SpeechVoice", cmbEngine.Text)
        cSettings.sSet("SpeechSpeed", TrackBar1.Value)
        DialogResult = DialogResult.OK
        Me.Hide()

    End Sub

    Private Sub frmConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Talker.FillEngine(cmbEngine)
            SetToVoice(cSettings.sGet("SpeechVoice", Talker.DefaultVoice))
            ' The speed is saved from TrackBar1.Value, so a round trip stays within range. An
            ' out-of-range stored value is ignored by SetToPitch.
            SetToPitch(CInt(cSettings.sGet("SpeechSpeed", Talker.DefaultSpeed)))
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub cmbEngine_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEngine.SelectedIndexChanged
        RaiseEvent ChangedVoice(cmbEngine.Text)
    End Sub

    Public Sub SetToVoice(NewVoice As String)
        cmbEngine.SelectedIndex = cmbEngine.FindStringExact(NewVoice)
    End Sub

    Public Sub SetToPitch(NewPitch As Integer)
        Try
            TrackBar1.Value = NewPitch
        Catch ex As Exception
            'DoNothing
        End Try
    End Sub

    Private Sub TrackBar1_Scroll(sender As Object, e As EventArgs) Handles TrackBar1.Scroll
        RaiseEvent ChangedPitch(TrackBar1.Value)
    End Sub
End Class
