Imports LibLorbeto
Imports Xunit

Public Class NetSecretTests
    ' FTP, proxy and mail passwords are stored encrypted and read back.
    <Fact>
    Public Sub EncryptThenWrap_RoundTrips()
        Dim Stored As String = New clsEncrypt().EncryptThenWrap("pässwörd 1")
        Assert.DoesNotContain("pässwörd", Stored)
        Assert.Equal("pässwörd 1", New clsDecrypt().DecryptWithUnwrap(Stored))
        Assert.Equal("", New clsDecrypt().DecryptWithUnwrap(""))
    End Sub

    ' The program runs unregistered: no name and serial pass the check.
    <Fact>
    Public Sub PassedReg_RefusesMadeUpKey()
        Dim Reg As New clsReg
        Assert.False(Reg.PassedReg("YW7", "A Writer", "YW7-1234-5678-9ABC"))
        Assert.False(Reg.PassedReg("YW7", "", ""))
    End Sub
End Class
