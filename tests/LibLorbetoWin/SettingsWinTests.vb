Imports System.IO
Imports LibLorbetoWin
Imports Xunit

Public Class SettingsWinTests
    ''' <summary>
    ''' A fresh random path in the temp folder, so no test reads settings another one wrote.
    ''' </summary>
    Private Shared Function NewIni() As String
        Return Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".ini")
    End Function

    ' Windows reopen where they were closed: the bounds go through the settings file and back.
    <Fact>
    Public Sub WindowSettings_RoundTripThroughTheSettingsFile()
        Dim Ini As String = NewIni()
        Dim Before As New LibLorbeto.clsSettings
        Before.LoadSettings(Ini)
        ' The manual start position keeps the given Bounds as set, instead of a placement Windows
        ' Forms chooses.
        Using F As New Form With {.StartPosition = FormStartPosition.Manual, .Bounds = New Rectangle(100, 120, 400, 300)}
            Call New clsSettingsWin(Before).StoreWindowSettings("Frm_", F)
        End Using
        Before.SaveSettings(Ini)

        ' A second store loaded from the saved file, so the bounds checked below come from disk,
        ' not from Before's memory.
        Dim After As New LibLorbeto.clsSettings
        After.LoadSettings(Ini)
        Using G As New Form With {.StartPosition = FormStartPosition.Manual}
            Call New clsSettingsWin(After).ReadWindowSettings("Frm_", G, False)
            Assert.Equal(New Rectangle(100, 120, 400, 300), G.Bounds)
            Assert.Equal(FormWindowState.Normal, G.WindowState)
        End Using
    End Sub

    ' A window closed maximised reopens maximised and keeps the size it had before.
    <Fact>
    Public Sub WindowSettings_MaximisedKeepsTheLastNormalSize()
        Dim Store As New LibLorbeto.clsSettings
        Store.LoadSettings(NewIni())
        Dim W As New clsSettingsWin(Store)
        Using F As New Form With {.StartPosition = FormStartPosition.Manual, .Bounds = New Rectangle(100, 120, 400, 300)}
            W.StoreWindowSettings("Frm_", F)
            ' Second store while maximised: the width 900 is not written, so Frm_WindowWidth stays
            ' the 400 from the first store, as checked below.
            F.WindowState = FormWindowState.Maximized
            F.Width = 900
            W.StoreWindowSettings("Frm_", F)
        End Using
        Assert.Equal(400, Store.sGet("Frm_WindowWidth", 0))
        Using G As New Form With {.StartPosition = FormStartPosition.Manual}
            W.ReadWindowSettings("Frm_", G, False)
            ' The maximised state is read back from the same store W wrote to, with no file in
            ' between.
            Assert.Equal(FormWindowState.Maximized, G.WindowState)
        End Using
    End Sub
End Class
