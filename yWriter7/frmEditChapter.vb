' Provides a dialog for editing one chapter's title, description, section-start flag, export
' switches and LaTeX title. The constructor finds the chapter by ID and keeps it in
' CurrentChapter, copies its fields into the controls with DataToForm, and fills the scene
' summary. OK, Previous and Next all go through SaveOK, which rejects a blank title and then calls
' FormToData to copy the controls back and save the chapter. Previous and Next then hide the form
' and raise an event carrying the chapter's ID. Cancel and closing from the title bar leave
' DialogResult as Cancel without writing anything.
Imports LibYW7
Imports LibLorbeto
Imports LibLorbetoWin.Globals

Friend Class frmEditChapter
    Inherits System.Windows.Forms.Form

    ' Return variables
    Public NewTitle As String
    Public NewDesc As String
    Public NewSectionStart As Boolean

    Public Event NextChapter(CurrentID As Integer)
    Public Event PrevChapter(CurrentID As Integer)

    ' This project
    Private cProject As clsProject
    ' This chapter
    Private CurrentChapter As clsChapter
    Private SuppressComboChange As Boolean

    Public Sub New(ProjectClass As clsProject, ChID As Integer)

        InitializeComponent()
        cProject = ProjectClass
        ' Data is loaded only when the ID exists in the project; otherwise CurrentChapter stays
        ' Nothing and the controls keep their designer values.
        If cProject.Chapters.IDUsed(ChID) Then

            Try

                CurrentChapter = cProject.ChapterByID(ChID)

                DataToForm()

                FillSceneSummary()

                Try
                    ' Selecting the whole title lets the user overwrite it by typing straight
                    ' away. The inner Try logs a failure here separately from a failure while
                    ' loading.
                    txtTitle.Focus()
                    txtTitle.SelectAll()
                Catch ex As Exception
                    cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
                End Try

            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try

        End If

    End Sub

    Private Sub DataToForm()
        ' Place the data from the class object to the form
        Try

            ' Chapter type
            If CurrentChapter.Type = ChapterOrSceneType.Notes Then
                ' Notes
                txtTitle.ForeColor = cTheme.Colour(ColourNames.Notes)
                Image1.Image = My.Resources.New_form_Note_Sml
            ElseIf CurrentChapter.Type = ChapterOrSceneType.Todo Then
                ' ToDo
                txtTitle.ForeColor = cTheme.Colour(ColourNames.Todo)
                Image1.Image = My.Resources.New_form_Todo_Sml
            Else
                ' Normal
                txtTitle.ForeColor = SystemColors.WindowText
                Image1.Image = My.Resources.New_form_Chapter_Sml
            End If

            txtTitle.Text = CurrentChapter.Title
            txtDesc.Text = CurrentChapter.DescText
            chkSectionStart.Checked = CurrentChapter.SectionStart

            ' Do not export
            If (Not CurrentChapter.RegularChapter()) Then chkDoNotExport.Checked = True

            ' Export
            chkSuppressChapterTitle.Checked = CurrentChapter.SuppressChapterTitle
            chkSuppressChapterBreak.Checked = CurrentChapter.SuppressChapterBreak
            ' The "@#" test must come first, because such titles also start with "@". For example,
            ' "@#Prologue" with the break flag off ticks both boxes, while "@Intro" ticks only the
            ' title box. FormToData then writes these ticks back into the flags.
            If (CurrentChapter.Title.StartsWith("@#")) And (Not CurrentChapter.SuppressChapterBreak) Then
                chkSuppressChapterBreak.Checked = True ' SuppressChapterTitle set on save based on value
                chkSuppressChapterTitle.Checked = True
            ElseIf (CurrentChapter.Title.StartsWith("@")) And (Not CurrentChapter.SuppressChapterTitle) Then
                chkSuppressChapterTitle.Checked = True ' SuppressChapterTitle set on save based on value
            End If

            ' Direction
            If cProject.cFields.Bool("RightToLeft") Then
                cTextDirection.SetTextDirection(Me, System.Windows.Forms.RightToLeft.Yes)
            Else
                cTextDirection.SetTextDirection(Me, System.Windows.Forms.RightToLeft.No)
            End If

            ' Latex
            chkLatexTitle.Checked = CurrentChapter.UseLatexChapterTitle
            txtLatexTitle.Text = CurrentChapter.LatexChapterTitle
            ' Keeps the LaTeX title box usable only while its checkbox is ticked, the same rule
            ' chkLatexTitle_CheckedChanged applies.
            txtLatexTitle.Enabled = chkLatexTitle.Checked

            ' This frame
            DialogResult = DialogResult.Cancel

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub FormToData()
        ' Place the data from the form to the scene
        Try

            CurrentChapter.Title = txtTitle.Text
            CurrentChapter.DescText = txtDesc.Text

            ' Export
            CurrentChapter.SuppressChapterTitle = chkSuppressChapterTitle.Checked
            CurrentChapter.SuppressChapterBreak = chkSuppressChapterBreak.Checked
            CurrentChapter.SectionStart = chkSectionStart.Checked

            ' Latex
            CurrentChapter.UseLatexChapterTitle = chkLatexTitle.Checked
            CurrentChapter.LatexChapterTitle = txtLatexTitle.Text


            ' Ignore
            If chkDoNotExport.Checked Then

                ' Don't turn off things like title pages
                If CurrentChapter.RegularChapter() Then CurrentChapter.Unused = True

            Else
                CurrentChapter.Unused = False
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        ' Saves the chapter after the fields have been copied into it.
        CurrentChapter.Save()

    End Sub

    Private Sub cmdExit_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdExit.Click
        ' Hides the form without calling FormToData, so the chapter object is left unchanged.
        DialogResult = DialogResult.Cancel
        Hide()
    End Sub

    Private Sub cmdOK_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdOK.Click
        If SaveOK() Then
            DialogResult = DialogResult.OK
            Hide()
        End If
    End Sub

    Private Function SaveOK() As Boolean
        ' Save if ok to save
        ' Returns TRUE if OK to continue with save or exit
        Try

                ' Trim makes a title of only spaces count as blank. In that case the user sees the
                ' message and nothing is saved or closed.
                If Trim(txtTitle.Text) = "" Then
                    cLang.TransMsgBox("You must specify a title")
                    Return False
                End If

                FormToData()

                Return True

            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
                ' An exception during the check or the save also returns False, which keeps the
                ' dialog open.
                Return False
            End Try

    End Function

    Private Sub frmEditChapter_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load

        Try

            cFormFont.SetFormFont(Me, cUIFont.UIFont)

            ' Language translations
            If cLang.CurrentLanguage <> "English" Then
                Text = cLang.GetTranslation(Text)
                cLang.TranslateForm(Me)
            End If

            ' Colour theme
            cTheme.SetTheme(Me)

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())

        End Try

    End Sub

    Private Sub frmEditChapter_FormClosing(eventSender As Object, eventArgs As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Closing from the title bar counts as Cancel and does not save (OK, which Mono also
        ' reports as UserClosing, does not).
        If eventArgs.CloseReason = CloseReason.UserClosing AndAlso DialogResult <> DialogResult.OK Then

            ' Cancel click
            DialogResult = DialogResult.Cancel

        End If

    End Sub

    Private Sub txtTitle_Enter(eventSender As Object, eventArgs As EventArgs) Handles txtTitle.Enter, txtLatexTitle.Enter
        ' Shared by both title boxes, so eventSender is always one of these two TextBoxes.
        DirectCast(eventSender, System.Windows.Forms.TextBox).SelectAll()
    End Sub

    Private Sub FillSceneSummary()
        ' The summary is built once at construction and is not refreshed while the user edits.
        txtSceneSummary.Text = MakeSceneSummary(cProject, CurrentChapter)
    End Sub

    Private Sub cmdPrevChapter_Click(sender As Object, e As EventArgs) Handles cmdPrevChapter.Click

        ' Saves first. If the title is blank, nothing is hidden and no event is raised.
        If SaveOK() Then

            ' Hide the form
            DialogResult = DialogResult.OK
            Hide()

            ' Raised after Hide with this chapter's ID, so the handler can open the previous
            ' chapter while this dialog is out of view.
            RaiseEvent PrevChapter(CurrentChapter.ID)

        End If

    End Sub

    Private Sub cmdNextChapter_Click(sender As Object, e As EventArgs) Handles cmdNextChapter.Click

        If SaveOK() Then

            ' Hide the form
            DialogResult = DialogResult.OK
            Hide()

            ' Same order as Previous: save, set OK, hide, then notify the handler with the current
            ' ID.
            RaiseEvent NextChapter(CurrentChapter.ID)

        End If

    End Sub

    Private Sub cmdLatexHelp_Click(sender As Object, e As EventArgs) Handles cmdLatexHelp.Click
        ' Shown directly through MsgBox, so unlike messages sent through cLang it is not
        ' translated.
        MsgBox("You can include Latex code here. You can also insert [Title] to pass the original chapter title.")
    End Sub

    Private Sub chkDoNotExport_CheckedChanged(sender As Object, e As EventArgs) Handles chkDoNotExport.CheckedChanged

    End Sub

    Private Sub chkLatexTitle_CheckedChanged(sender As Object, e As EventArgs) Handles chkLatexTitle.CheckedChanged
        ' Enables the LaTeX title text only while the option is ticked.
        txtLatexTitle.Enabled = chkLatexTitle.Checked
    End Sub
End Class
