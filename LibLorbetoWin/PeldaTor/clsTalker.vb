' Speech talker that cannot be constructed: its constructor always throws "Speech not available".
' Every other member is empty or returns a fixed value: version "0", name "None" and speed 1.
' SpeechAvailable in modAvailable tries to create one, catches the failure and caches speech as
' unavailable.
Namespace PeldaTor
Public Class clsTalker

    Public Event SpeakCompleted()

    Public Property DefaultSpeed As Integer
    Public Property DefaultVoice As String

    Public Sub New()
        ' Both config forms create a talker, so they meet this exception. frmConfig_Load rethrows
        ' it.
        Throw New Exception("Speech not available")
    End Sub

    Public ReadOnly Property DLLVersion As String
        Get
            Return ("0")
        End Get
    End Property

    Public ReadOnly Property DLLName As String
        Get
            Return ("None")
        End Get
    End Property

    Public Sub SelectVoice(VoiceTitle As String)

    End Sub

    Public Sub Pause()

    End Sub

    Public Sub Cont()

    End Sub

    Public Sub [Start]()

    End Sub

    Public Sub StopSpeaking()

    End Sub

    Public Sub Clear()

    End Sub

    Public Sub StoreTextFile(TextToStore As String)

    End Sub

    Public Sub AddSentence(Sentence As String)

    End Sub

    ''' <summary>
    ''' Adds no items, which is why callers check Items.Count before selecting index 0.
    ''' </summary>
    Public Sub FillEngine(ByRef Combo1 As ComboBox)

    End Sub

    Public Sub Slower()

    End Sub

    Public Sub Faster()

    End Sub

    Public Sub ChangePitch(NewValue As Integer)

    End Sub

    Public ReadOnly Property TalkSpeed As Integer
        Get
            Return 1
        End Get
    End Property

    Public Sub StoreTextFileAndSetVoice(DummyIgnored As String)

    End Sub

    Public Sub Say(StringToSay As String)

    End Sub

    Public Sub ReadSettings()

    End Sub


End Class
End Namespace
