' Dialog for editing two folder paths kept in the shared settings store. Load fills both boxes
' from saved values (empty when unset) and applies font, translation and theme. OK saves both
' boxes and Cancel saves nothing. Either way the form is hidden, not closed.
Imports LibLorbeto
Imports LibLorbetoWin.Globals.modGlobals

Public Class frmSettings
    Private Sub CmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click

        DialogResult = DialogResult.OK

        ' Paths are saved exactly as typed; nothing checks that the folders exist.
        cSettings.sSet("EbookExportPath", txtEbookExportPath.Text)
        cSettings.sSet("IncludesPath", txtIncludesPath.Text)

        Me.Hide()

    End Sub

    Private Sub CmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        DialogResult = DialogResult.Cancel

        Me.Hide()

    End Sub

    Private Sub FrmSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        DialogResult = DialogResult.None

        txtIncludesPath.Text = cSettings.sGet("IncludesPath", "")
        txtEbookExportPath.Text = cSettings.sGet("EbookExportPath", "")


        Icon = My.Resources.yWriter7ico

        'Set Global Theme
        cFormFont.SetFormFont(Me, cUIFont.UIFont)
        ' Translation runs only when the current language is not English.
        If Not cLang.CurrentLanguage = "English" Then
            Text = cLang.GetTranslation(Text)
            cLang.TranslateForm(Me)
        End If
        cTheme.SetTheme(Me)

    End Sub

End Class
