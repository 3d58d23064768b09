' Runs the first page of a three-page import wizard. The user picks a file, which is checked, read
' into a markup string and shown in the rich text box. Page two (frmImportWIP2) supplies the
' chapter header and scene divider text. Page three (frmImportWIP3) receives the markup and both
' strings through DataToForm. This form's DialogResult becomes OK only when page three is
' confirmed. Window settings are read on Load and stored on closing under the "ImportWIP" key.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports LibLorbeto
Imports LibLorbeto.SJFile
Imports LibLorbeto.DocX
Imports LibLorbetoWin.Globals
Imports LibYW7
Imports LibYW7.Import

Friend Class frmImportWIP

    ''' <summary>
    ''' Filled by cmdNext_Click before ShowPage2 runs, because ShowPage3 passes it to page three.
    ''' </summary>
    Private strContentMarkup As String
    Public strImportFile As String
    ''' <summary>
    ''' Taken from page two's text boxes only when that dialog returns OK.
    ''' </summary>
    Public strChapterHeader As String
    Public strSceneDivider As String
    Private ImportFormat As eImportType


    ''' <summary>
    ''' Conversion depends on the extension. A docx file is read to markup by clsReadDocX, then
    ''' turned into RTF for display. An rtf file is loaded into the box, and its RTF is converted to
    ''' markup. A txt file is loaded as plain text, and that raw text serves as the markup.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdNext.Click

        If WIPOK() Then
            strImportFile = txtWipFile.Text
            Select Case cFile.ExtOnly(strImportFile).ToLower
                Case "docx"
                    ImportFormat = eImportType.typeDocX
                    Dim ReadDocX = New clsReadDocX
                    strContentMarkup = ReadDocX.ReadFileToMarkup(strImportFile)
                    RichTextBox1.Rtf = cRTF.MarkupToRTF(strContentMarkup)
                Case "rtf"
                    ImportFormat = eImportType.typeRTF
                    RichTextBox1.LoadFile(strImportFile)
                    strContentMarkup = cRTF.RTFToMarkup(RichTextBox1.Rtf)
                Case "txt"
                    ImportFormat = eImportType.typeTXT
                    RichTextBox1.LoadFile(strImportFile, RichTextBoxStreamType.PlainText)
                    strContentMarkup = RichTextBox1.Text

            End Select
        Else
            Exit Sub
        End If

        ShowPage2()
    End Sub

    ''' <summary>
    ''' Page two is sized to match this form. If it is cancelled, the chain stops and this form
    ''' stays open with its DialogResult unchanged.
    ''' </summary>
    Private Sub ShowPage2()
        Try
            Dim dlg = New frmImportWIP2

            dlg.Width = Me.Width
            dlg.Height = Me.Height

            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                strChapterHeader = dlg.txtChapterTitle.Text
                strSceneDivider = dlg.txtSceneBreak.Text
                ShowPage3()
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' ShowPage3 and ShowPage2 call each other. Cancelling page three, or an error on it, reopens
    ''' page two with the same content, so the header or divider can be changed and tried again.
    ''' Each round adds one more nested call.
    ''' </summary>
    Private Sub ShowPage3()
        Try

            Dim dlg = New frmImportWIP3
            dlg.DataToForm(strContentMarkup, strChapterHeader, strSceneDivider)
            dlg.Width = Me.Width
            dlg.Height = Me.Height

            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Setting DialogResult and hiding the form returns control to whoever showed it;
                ' DoEvents then lets pending window messages run.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Hide()
                LibLorbetoWin.Globals.modGlobals.cDelay.DoEvents()

            Else
                ShowPage2()
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
            ShowPage2()

        End Try
    End Sub

    ''' <summary>
    ''' The dialog opens in the folder of the current path. WIPOK runs only to warn right away; its
    ''' result is ignored, but it still clears an unsupported path.
    ''' </summary>
    Private Sub cmdPickWIP_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdPickWIP.Click

        Try
            Dim strFilter As String
            Dim strExtensions As String

            strFilter = "Supported Formats " & cFileSel.BuildFilter(AllowedImportTypes)
            strExtensions = cFileSel.BuildExtensionList(AllowedImportTypes)

            txtWipFile.Text = cFileSel.AskForFilename("Select a file to import", "FileToImport.rtf", cFile.PathOnly(txtWipFile.Text), strExtensions, strFilter)


            WIPOK()

        Catch ex As Exception

            MsgBox(ex.Message)

        End Try
    End Sub

    Private Sub frmImportWIP_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        cSettingsW.StoreWindowSettings("ImportWIP", Me)
    End Sub

    Private Sub frmImportWIP_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load

        Me.Icon = My.Resources.yWriter7ico
        cSettingsW.ReadWindowSettings("ImportWIP", Me, True)
        ' Translation is applied only when the current language is not English.
        If cLang.CurrentLanguage <> "English" Then
            Me.Text = cLang.GetTranslation(Me.Text)
            cLang.TranslateForm(Me)
        End If
        cFormFont.SetFormFont(Me, cUIFont.UIFont)
        cTheme.SetTheme(Me)

    End Sub

    ''' <summary>
    ''' The checks run in order: empty path, extension not in AllowedImportTypes (which also clears
    ''' the box), then existence of the trimmed path. Each failure shows one translated message and
    ''' returns False. For example, "notes.pdf" fails the extension check, so the existence check is
    ''' skipped.
    ''' </summary>
    Private Function WIPOK() As Boolean
        Try
            Dim strExtension As String
            strExtension = cFile.ExtOnly(txtWipFile.Text).ToLower


            If String.IsNullOrEmpty(txtWipFile.Text) Then
                WIPOK = False
                cLang.TransMsgBox("You must select an import file")
            ElseIf Not AllowedImportTypes.Contains(strExtension.ToLower) Then
                cLang.TransMsgBox("Unsupported format. Please choose a txt or rtf file.")
                txtWipFile.Text = ""
                WIPOK = False
            Else
                WIPOK = True
            End If

            If WIPOK And Not cFile.FileExists(Trim$(txtWipFile.Text)) Then
                WIPOK = False
                cLang.TransMsgBox("Your import file does not exist.")
            End If

            Exit Function
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Preview only fills the rich text box and builds no markup. Any extension other than rtf or
    ''' txt is read as docx.
    ''' </summary>
    Private Sub cmdPreview_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPreview.Click
        Try
            If WIPOK() Then
                Select Case cFile.ExtOnly(txtWipFile.Text).ToLower
                    Case "rtf"
                        RichTextBox1.LoadFile(txtWipFile.Text)
                    Case "txt"
                        RichTextBox1.LoadFile(txtWipFile.Text, RichTextBoxStreamType.PlainText)
                    Case Else
                        Dim ReadDocX = New clsReadDocX
                        RichTextBox1.Rtf = cRTF.MarkupToRTF(ReadDocX.ReadFileToMarkup(txtWipFile.Text))
                End Select

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
End Class
