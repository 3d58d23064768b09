Imports System.Reflection
Imports LibLorbetoWin.Globals
Namespace PeldaTor
''' <summary>
''' Caches whether speech can be used, so the talker is constructed at most once per process.
''' </summary>
Public Module modAvailable
    Private mvarSpeechAvailable As Boolean = False
    Private AlreadyTested As Boolean = False
    'making call to this will automatically mark it as false
    Public Sub SetSpeechNotAvailable()
        mvarSpeechAvailable = False
    End Sub

    Public Function SpeechAvailable() As Boolean
        'if called, will create a talker object and check it is valid
        'but will do only once (so the sub above fiddles this flag)
        'For performance, if alerady mark failure, then return false immediately
        Try
            If AlreadyTested Then
                Return mvarSpeechAvailable
            Else
                ' Marked as tested before the attempt, so a constructor that throws is not retried
                ' on later calls.
                AlreadyTested = True
                Try
                    ' The constructor throws in this build, so this always ends up False.
                    Dim t As New clsTalker
                    mvarSpeechAvailable = True
                Catch ex As Exception
                    mvarSpeechAvailable = False
                End Try
                Return mvarSpeechAvailable
            End If
        Catch ex As Exception
            AlreadyTested = True
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function
End Module
End Namespace
