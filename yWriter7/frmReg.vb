Imports LibLorbeto
Imports LibLorbetoWin.Globals

''' <summary>
''' Takes a registration name and serial and keeps them, encrypted, in the settings (RegName,
''' RegSer), where the main window's CheckReg reads and checks them.
''' </summary>
Friend Class frmReg
    Inherits Form

    Friend WithEvents txtName As TextBox
    Friend WithEvents txtSerial As TextBox
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdCancel As Button
    Private ReadOnly ProductCode As String

    Public Sub New(ProductCode As String, ProductName As String)
        Me.ProductCode = ProductCode
        InitializeComponent()
        Text = "Register " & ProductName
    End Sub

    Private Sub InitializeComponent()
        Dim lblName As New Label With {.Text = "Name", .Location = New Point(12, 15), .AutoSize = True}
        Dim lblSerial As New Label With {.Text = "Serial", .Location = New Point(12, 50), .AutoSize = True}
        txtName = New TextBox With {.Location = New Point(90, 12), .Width = 290}
        txtSerial = New TextBox With {.Location = New Point(90, 47), .Width = 290}
        cmdOK = New Button With {.Text = "OK", .Location = New Point(224, 85)}
        cmdCancel = New Button With {.Text = "Cancel", .Location = New Point(305, 85), .DialogResult = DialogResult.Cancel}
        Controls.AddRange(New Control() {lblName, lblSerial, txtName, txtSerial, cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel
        ClientSize = New Size(395, 122)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
    End Sub

    ''' <summary>
    ''' OK has no DialogResult of its own, so the dialog closes here only after the check passes. A
    ''' failed check leaves it open for another try.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If Not New clsReg().PassedReg(ProductCode, txtName.Text.Trim, txtSerial.Text.Trim) Then
            MsgBox("That name and serial do not match.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The trimmed values that passed the check are the ones stored, each under its own key.
        cSettings.sSet("RegName", cEncrypt.EncryptThenWrap(txtName.Text.Trim))
        cSettings.sSet("RegSer", cEncrypt.EncryptThenWrap(txtSerial.Text.Trim))
        ' OK means both settings were written. Cancel leaves them untouched.
        DialogResult = DialogResult.OK
        Hide()
    End Sub

End Class
