Imports LibLorbetoWin.Globals.modGlobals

Public Class frmRestoreAutobackup

    ''' <summary>
    ''' Caller reads this after the form hides; Restore clears it, Cancel and a user close set it.
    ''' </summary>
    Public Cancelled As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Cancelled = True
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cmdRestore_Click(sender As Object, e As EventArgs) Handles cmdRestore.Click
        Cancelled = False
        ' DialogResult, not Hide: under Mono, Hide left the other windows disabled.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub frmRestoreAutobackup_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing by the user counts as cancel (Restore, which Mono also reports as UserClosing,
        ' does not); other close reasons leave the last button choice.
        If e.CloseReason = CloseReason.UserClosing AndAlso DialogResult <> DialogResult.OK Then Cancelled = True
        cSettingsW.StoreWindowSettings("RestoreAutobackup", Me)
    End Sub

    Private Sub frmRestoreAutobackup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yWriter7ico
        cSettingsW.ReadWindowSettings("RestoreAutobackup", Me, True)
        cFormFont.SetFormFont(Me, cUIFont.UIFont)
        If cLang.CurrentLanguage <> "English" Then
            Me.Text = cLang.GetTranslation(Me.Text)
            cLang.TranslateForm(Me)
        End If
    End Sub
End Class
