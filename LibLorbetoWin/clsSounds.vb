' Plays WAV audio from a stream or a file through the Visual Basic Computer.Audio object.
' PlayWavData and PlayWav stop any current sound and play in the background, so a new sound
' replaces the old one. PlayWavAndWait blocks until the file has finished playing.
Imports System.IO
Imports LibLorbetoWin.Globals.modGlobals

Public Class clsSounds
    Public Sub New()
    End Sub
    Public Sub PlayWavData(ByVal AudioStream As Stream)
        If AudioStream Is Nothing Then Exit Sub
        Try
            modMy.MyComputer.Audio.Stop()
        Catch ex As Exception
        End Try
        Try
            ' Rewinding lets the same stream play again after an earlier play read it to the end;
            ' a Nothing stream is ignored above.
            AudioStream.Seek(0, SeekOrigin.Begin)
            modMy.MyComputer.Audio.Play(AudioStream, AudioPlayMode.Background)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub
    Public Sub PlayWav(ByVal WavFilename As String)
        Try
            modMy.MyComputer.Audio.Stop()
        Catch ex As Exception
        End Try
        Try
            modMy.MyComputer.Audio.Play(WavFilename, AudioPlayMode.Background)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Public Sub PlayWavAndWait(ByVal WavFilename As String)
        Try
            modMy.MyComputer.Audio.Play(WavFilename, AudioPlayMode.WaitToComplete)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
End Class
