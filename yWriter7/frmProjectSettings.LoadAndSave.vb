' Loads the open project's settings from cProject into this dialog, checks them, and writes them
' back when the user saves. Load fills in defaults for unset deadline dates and records the loaded
' file-format version in PanelYWFormat.Tag, and Save compares against that tag to decide whether
' to call ChangeProjectVersion. The deadline labels hold dates as text, and that text is parsed
' back with DateValue. Each deadline click handler writes the picked date to cProject at once, not
' only on Save, and then calls BadValues to recolour conflicting labels. BadValues first calls
' FixDates, which replaces unparseable label text with today's date. The remaining buttons manage
' the LaTeX header file, the ebook CSS file, the project folder and the visibility of the password
' controls.
Imports LibLorbeto
Imports LibLorbeto.cColours
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals.modGlobals
Imports LibYW7.modConst
Imports LibYW7.modGlobals
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.Devices
Imports yWriter7.modVariables
Imports Microsoft.VisualBasic.Logging

Partial Friend Class frmProjectSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates first, copies every control back to cProject (and one option to cSettings), then
    ''' hides the dialog with DialogResult.OK. If any step throws, the step name in sProcess and the
    ''' exception are logged, and the dialog stays open because Hide is never reached.
    ''' </summary>
    Private Sub cmdSave_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdSave.Click
        Dim sProcess As String
        Dim i As Integer
        Dim ChosenVersion As Integer

        Try
            sProcess = "Checking for invalid dates"
            ' Bad dates do not block saving: answering Yes returns to the dialog for editing,
            ' while No carries on and stores the dates as they stand.
            If BadValues() Then
                If cLang.TransMsgBox("You have invalid dates in your settings. Do you want to edit them?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If

            ' When a password is required, this check does block the save, because an empty or
            ' mistyped password is never stored.
            If PasswordSettingsOkay() = False Then
                cLang.TransMsgBox("Your password is blank or the second entry doesn't match the first")
                Exit Sub
            End If

            sProcess = "Storing deadline dates"
            ' Save created/edited dates
            For i = 0 To lblDeadlineEnd.Length - 1
                ' Label i maps to project slot i + 1, so label 0 is stored in DeadlineDate(1).
                ' DateValue parses the text that Load or the click handlers wrote into the label.
                cProject.DeadlineDate(i + 1) = DateValue(lblDeadlineEnd(i).Text)
                cProject.DeadlineStartDate(i + 1) = DateValue(lblDeadlineStart(i).Text)
            Next i

            sProcess = "Storing field titles"
            For i = 0 To 3
                ' Only the four text boxes 0 to 3 are stored, into FieldTitle slots 1 to 4.
                cProject.FieldTitle(i + 1) = txtField(i).Text
            Next i

            sProcess = "Storing bio & author name"
            ' Save author bio info 
            cProject.AuthorBio = txtBio.Text
            cProject.AuthorName = txtAuthor.Text

            sProcess = "Storing title & description"
            ' Save title and description
            cProject.Title = txtTitle.Text
            cProject.DescText = txtDesc.Text

            ' This option is stored through cSettings rather than on cProject, and Load reads it
            ' back with a default of False.
            cSettings.sSet("OverwriteExport", chkOverWrite.Checked)

            cProject.LatexSingleQuotes = chkLatexSingleQuotes.Checked
            cProject.LatexSuppressChapterTitles = chkLatexSuppressTitles.Checked
            cProject.LatexSuppressEarlyPageNums = chkSuppressLatexPageNumbers.Checked
            cProject.LatexSuppressAuthorAndTitle = chkNoLatexAuthor.Checked

            cProject.HtmlSceneDivider = cmbHtmlSceneDivider.Text
            cProject.LatexSceneDivider = cmbLatexSceneDivider.Text
            cProject.RTFSceneDivider = cmbRTFDivider.Text
            cProject.DocxSceneDivider = cmbDocXDivider.Text
            cProject.HtmlEncoding = cmbHTMLEncoding.Text
            cProject.HtmlUnicode = chkHTMLUnicode.Checked

            cProject.UsePassword = chkSetPassword.Checked
            ' When the password box is unchecked, any stored password is cleared, so it is not
            ' kept in the project.
            If cProject.UsePassword = True Then
                cProject.Password = txtPassword.Text
            Else
                cProject.Password = ""
            End If

            cProject.AppendToEbookPath = txtAppendToEbookExportPath.Text

            ' ChosenVersion stays 0 if none of the three format options is checked.
            ChosenVersion = 0
            If optYW5.Checked = True Then
                ChosenVersion = 5
            ElseIf optYW6.Checked = True Then
                ChosenVersion = 6
            ElseIf optYW7.Checked = True Then
                ChosenVersion = 7
            End If

            cProject.PlainTextMode = chkPlainTextMode.Checked

            ' The tag holds the version recorded at load. For example, a project loaded as 7 with
            ' optYW6 chosen gives 6 <> 7, so ChangeProjectVersion(6) runs, while an unchanged
            ' choice skips the conversion.
            If ChosenVersion <> Val(PanelYWFormat.Tag.ToString) Then
                cProject.ChangeProjectVersion(ChosenVersion)
            End If

            DialogResult = DialogResult.OK

            Me.Hide()

        Catch ex As Exception
            cLog.AddAction(sProcess, System.Reflection.MethodBase.GetCurrentMethod)
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Returns False only when password protection is checked and the first box is empty or differs
    ''' from the confirmation box. With protection off, the boxes are ignored.
    ''' </summary>
    Private Function PasswordSettingsOkay() As Boolean

        Dim blnOK As Boolean
        blnOK = True

        If chkSetPassword.Checked = True Then
            If txtPassword.Text.Length = 0 Then
                blnOK = False
            ElseIf txtPassword.Text <> txtPasswordCopy.Text Then
                blnOK = False
            End If
        End If

        Return blnOK

    End Function
    Private Sub frmProjectSettings_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Calls the same window-settings routine with the same arguments that Load uses when the
        ' form opens.
        cSettingsW.ReadWindowSettings("Project", Me, True)

    End Sub

    ''' <summary>
    ''' Fills every control from cProject. Unset deadline dates get defaults first, so the labels
    ''' and BadValues always have parseable dates to work with.
    ''' </summary>
    Private Sub frmEditProject_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
        Try
            Me.Icon = My.Resources.yWriter7ico

            cSettingsW.ReadWindowSettings("Project", Me, True)

            cTheme.SetTheme(Me)

            ' If the final deadline start is after its end, reset the start
            ' to one day before the end.

            If cProject.DeadlineStartDate(5) > cProject.DeadlineDate(5) Then
                ' Subtracting 1 from the OLE Automation value moves the date back exactly one day
                ' and keeps its time of day, so an OA value of 45000.0 becomes 44999.0.
                cProject.DeadlineStartDate(5) = Date.FromOADate(cProject.DeadlineDate(5).ToOADate - 1)
            End If

            Dim i As Integer = 0

            ' A date at or before Date.FromOADate(0), as a new project's 0001-01-01, counts as
            ' unset. Defaults give stage i the days today + 30*i through today + 30*(i+1) - 1, so
            ' i = 0 covers days 0 to 29 and i = 1 covers days 30 to 59. Each default start then
            ' falls after the previous end, which passes BadValues.
            For i = 0 To lblDeadlineEnd.Length - 1
                ' If the deadline start date is empty 
                If cProject.DeadlineStartDate(i + 1) <= Date.FromOADate(0) Then
                    ' Set default deadline start dates
                    cProject.DeadlineStartDate(i + 1) = Now.Date.AddDays(i * 30)
                End If

                ' If the deadline end date is empty 
                If cProject.DeadlineDate(i + 1) <= Date.FromOADate(0) Then
                    ' Set default deadline end dates
                    cProject.DeadlineDate(i + 1) = Now.Date.AddDays(((i + 1) * 30) - 1)
                End If

                ' The last stage has no lblFinish caption, so only the earlier stages get a
                ' translated StatusNames(i + 1) heading.
                If i < lblDeadlineEnd.Length - 1 Then
                    lblFinish(i).Text = cLang.GetTranslation(StatusNames(i + 1), ":")
                End If
                ' Assigning the Date to Text stores its string form, which DateValue parses back
                ' in BadValues and cmdSave_Click.
                lblDeadlineEnd(i).Text = cProject.DeadlineDate(i + 1).Date
                lblDeadlineStart(i).Text = cProject.DeadlineStartDate(i + 1).Date
            Next

            ' The password panel is shown only when Registered is True.
            If Registered = False Then
                pnlPassword.Visible = False
            Else
                pnlPassword.Visible = True
            End If

            For i = 0 To 3
                txtField(i).Text = cProject.FieldTitle(i + 1)
            Next
            txtBio.Text = cProject.AuthorBio
            txtAuthor.Text = cProject.AuthorName

            ' Display Title & Description
            txtTitle.Text = cProject.Title
            txtDesc.Text = cProject.DescText

            ' Any other loaded version leaves all three options unchecked.
            Select Case cProject.LoadedProjectVersion
                Case 5
                    optYW5.Checked = True
                Case 6
                    optYW6.Checked = True
                Case 7
                    optYW7.Checked = True
            End Select
            ' Store the current version tag 
            PanelYWFormat.Tag = cProject.LoadedProjectVersion

            ' Eliminate any bad dates
            BadValues()

            ' Filling both boxes with the stored password lets PasswordSettingsOkay pass on Save
            ' if the user does not touch them. Setting Checked also fires
            ' chkSetPassword_CheckedChanged when the value changes, which shows or hides the
            ' boxes.
            If cProject.UsePassword = True Then
                chkSetPassword.Checked = True
                txtPassword.Text = cProject.Password
                txtPasswordCopy.Text = cProject.Password
            Else
                chkSetPassword.Checked = False
            End If

            ' Translation runs only for non-English languages, and after the labels above have
            ' been filled.
            If cLang.CurrentLanguage <> "English" Then
                Me.Text = cLang.GetTranslation(Me.Text)
                cLang.TranslateForm(Me)
            End If

            chkOverWrite.Checked = cSettings.sGet("OverwriteExport", False)

            chkLatexSingleQuotes.Checked = cProject.LatexSingleQuotes
            chkLatexSuppressTitles.Checked = cProject.LatexSuppressChapterTitles
            chkSuppressLatexPageNumbers.Checked = cProject.LatexSuppressEarlyPageNums
            chkNoLatexAuthor.Checked = cProject.LatexSuppressAuthorAndTitle

            cmbLatexSceneDivider.Text = cProject.LatexSceneDivider
            cmbHtmlSceneDivider.Text = cProject.HtmlSceneDivider
            cmbRTFDivider.Text = cProject.RTFSceneDivider
            cmbDocXDivider.Text = cProject.DocxSceneDivider

            ' A project with no stored encoding falls back to utf8 with the Unicode box checked.
            If cProject.HtmlEncoding = "" Then
                cmbHTMLEncoding.Text = "utf8"
                chkHTMLUnicode.Checked = True
            Else
                cmbHTMLEncoding.Text = cProject.HtmlEncoding
                chkHTMLUnicode.Checked = cProject.HtmlUnicode
            End If

            txtAppendToEbookExportPath.Text = cProject.AppendToEbookPath

            chkPlainTextMode.Checked = cProject.PlainTextMode

            cFormFont.SetFormFont(Me, cUIFont.UIFont)

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' The label's Tag is used directly as the 1-based index into DeadlineDate and StatusNames.
    ''' Index 5 gets the project-completion prompt, and every other index gets a stage-specific
    ''' prompt.
    ''' </summary>
    Private Sub lblDeadline_Click(eventSender As Object, eventArgs As EventArgs) Handles lblDeadlineEnd0.Click, lblDeadlineEnd1.Click, lblDeadlineEnd2.Click, lblDeadlineEnd3.Click, lblDeadlineEnd4.Click
        Try
            Dim lblThis = DirectCast(eventSender, Label)

            Dim index As Integer = CInt(lblThis.Tag)

            ' Text that IsDate rejects is replaced with today's date, so the DateValue calls below
            ' cannot throw on it.
            If IsDate(lblThis.Text) = False Then
                lblThis.Text = Now.Date
            End If

            Dim dtResult As Date
            If index = 5 Then
                dtResult = cGetDate.GetDate(cLang.GetTranslation("Project completion date"), DateValue(lblThis.Text))
            Else
                dtResult = cGetDate.GetDate(cLang.GetTranslation(StatusNames(index)) & " " & cLang.GetTranslation("deadline date"), DateValue(lblThis.Text))
            End If

            ' CLng rounds the OA value, so any result within half a day of OA zero counts as no
            ' date and leaves both the label and cProject unchanged.
            If CLng(dtResult.ToOADate()) <> 0 Then

                lblThis.Text = dtResult.Date
                cProject.DeadlineDate(index) = dtResult.Date

            End If

            ' Recolours the labels so that a newly picked date that conflicts with its neighbours
            ' shows immediately.
            BadValues()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Works like lblDeadline_Click but for start dates, and it has no special completion prompt
    ''' for index 5.
    ''' </summary>
    Private Sub lblDeadlineStart_Click(eventSender As Object, eventArgs As EventArgs) Handles lblDeadlineStart4.Click, lblDeadlineStart0.Click, lblDeadlineStart1.Click, lblDeadlineStart2.Click, lblDeadlineStart3.Click
        Try
            Dim lblThis = DirectCast(eventSender, Label)

            Dim index As Integer = CInt(lblThis.Tag)

            If IsDate(lblThis.Text) = False Then
                lblThis.Text = Now.Date
            End If

            ' DateValue parses the label text, which was replaced above with today's date if it
            ' was not a valid date.
            Dim dtResult = cGetDate.GetDate(cLang.GetTranslation(StatusNames(index)) & " " & cLang.GetTranslation("start date"), DateValue(lblThis.Text))

            If CLng(dtResult.Date.ToOADate) <> 0 Then

                lblThis.Text = dtResult.Date
                cProject.DeadlineStartDate(index) = dtResult.Date

            End If

            BadValues()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Resets the four field-title boxes to FieldDefault(1) through FieldDefault(4). Nothing
    ''' reaches cProject until Save.
    ''' </summary>
    Private Sub cmdDefault_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdDefault.Click
        Dim i As Integer
        For i = 0 To txtField.Length - 1
            txtField(i).Text = FieldDefault(i + 1)
        Next i
    End Sub

    ''' <summary>
    ''' Colours the dates that break the rules in DarkRedInk and returns True if any are found. If
    ''' an exception is thrown, it is logged and the result found up to that point is returned.
    ''' </summary>
    Private Function BadValues() As Boolean

        Dim badDateFound As Boolean

        badDateFound = False

        Try
            FixDates()

            Dim i As Integer

            ' Check the end deadline dates are after the start ones
            For i = 0 To lblDeadlineEnd.Length - 1
                ' A stage may end on its start day, since equal dates pass this check. Only an end
                ' strictly before its start is marked.
                If DateValue(lblDeadlineEnd(i).Text) < DateValue(lblDeadlineStart(i).Text) Then
                    lblDeadlineEnd(i).ForeColor = DarkRedInk
                    badDateFound = True
                Else
                    lblDeadlineEnd(i).ForeColor = SystemColors.WindowText
                End If
            Next

            ' Then check that the start deadline of the next status is no
            ' earlier than the end deadline of the last one
            For i = 1 To lblDeadlineStart.Length - 1
                ' Using the defaults from Load, stage 0 ends on day 29 and stage 1 starts on day
                ' 30, which passes. If stage 1 instead started on day 20, its start label would
                ' turn red.
                If DateValue(lblDeadlineStart(i).Text) < DateValue(lblDeadlineEnd(i - 1).Text) Then
                    lblDeadlineStart(i).ForeColor = DarkRedInk
                    badDateFound = True
                Else
                    lblDeadlineStart(i).ForeColor = SystemColors.WindowText
                End If
            Next

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        BadValues = badDateFound

    End Function
    ''' <summary>
    ''' Makes the label text parseable for the label pairs it visits by replacing invalid text with
    ''' today's date, so that DateValue in BadValues does not throw.
    ''' </summary>
    Private Sub FixDates()
        Try
            Dim i As Integer
            For i = 1 To lblDeadlineEnd.Length - 1
                If Not IsDate(lblDeadlineEnd(i).Text) Then
                    lblDeadlineEnd(i).Text = Now.Date
                End If
                If Not IsDate(lblDeadlineStart(i).Text) Then
                    lblDeadlineStart(i).Text = Now.Date
                End If
            Next

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Private Sub _Frame_2_Enter(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label6_Click(sender As Object, e As EventArgs) Handles Label6.Click
    End Sub

    Private Sub cmdLoadLayout_Click(sender As Object, e As EventArgs) Handles cmdEditHeader.Click
        Try

            ' The header name is resolved against the project folder. If the text is already an
            ' absolute path, Path.Combine returns it unchanged.
            cFile.RunFile(IO.Path.Combine(cProject.ProjectPath, txtLatexHeader.Text))

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmdSaveLayout_Click(sender As Object, e As EventArgs)
        Try
            Dim sFilename = cFileSel.GetOutputFilename("Specify a layout file", cProject.ProjectPath(), "Layout.txt", "*.txt")

            If sFilename <> "" Then
                cFile.WriteUnicodeForced(sFilename, txtLatexHeader.Text)
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the built-in LaTeX header resource into the project folder. Storing only the bare
    ''' file name lets the Combine in cmdLoadLayout_Click resolve it back to that folder.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles cmdDefaultLatex.Click
        Dim sFilename = IO.Path.Combine(cProject.ProjectPath(), "LaTeXDefaultHeader.txt")

        Try
            cFile.WriteUnicodeForced(sFilename, My.Resources.LatexHeader)

            txtLatexHeader.Text = "LaTeXDefaultHeader.txt"
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmdLatex_Click(sender As Object, e As EventArgs) Handles cmdLatex.Click
        cWWW.WebSiteVisit("https://help.example/faq/exporting")
    End Sub

    Private Sub cmdSelectImage_Click(sender As Object, e As EventArgs) Handles cmdSelectImage.Click
        Try

            Dim filename As String

            ' The chosen name is copied into txtLatexHeader as returned; an empty result leaves
            ' the box as it was.
            filename = cFileSel.AskForFilename("Select a LaTeX header file", cProject.ProjectPath, "*.txt")

            If filename <> "" Then

                txtLatexHeader.Text = filename

            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Opens the project folder itself with RunFile.
        cFile.RunFile(cProject.ProjectPath)
    End Sub

    Private Sub chkSetPassword_CheckedChanged(sender As Object, e As EventArgs) Handles chkSetPassword.CheckedChanged
        ' The password boxes and their group box are shown or hidden together with the checkbox.
        If chkSetPassword.Checked = True Then
            txtPassword.Visible = True
            txtPasswordCopy.Visible = True
            GroupBoxPW.Visible = True
        Else
            txtPassword.Visible = False
            txtPasswordCopy.Visible = False
            GroupBoxPW.Visible = False
        End If
    End Sub

    Private Sub cmdWriteCSS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdWriteCSS.Click
        Dim sFilepath = cProject.ProjectPath()

        Try
            Dim filename = IO.Path.Combine(sFilepath, "project.css")

            Dim blnOK As Boolean

            blnOK = True

            ' An existing project.css is replaced only if the user answers Yes.
            If cFile.FileExists(filename) Then
                If MsgBox("Overwrite the existing project.css file?", vbYesNo) <> vbYes Then
                    blnOK = False
                End If
            End If

            If blnOK = True Then
                ' Writes the default stylesheet, then opens the project folder so the user can
                ' edit the file.
                cFile.WriteAsciiForced(filename, DEFAULT_PROJECT_CSS)

                MsgBox("You can now edit the file " & filename & " to alter the appearance of your ebook.")

                cFile.RunFile(cProject.ProjectPath())
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmbRTFEncoding_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRTFEncoding.SelectedIndexChanged


    End Sub

    Private Sub chkPlainTextMode_CheckedChanged(sender As Object, e As EventArgs) Handles chkPlainTextMode.CheckedChanged


    End Sub

    Private Sub chkLatexSuppressTitles_CheckedChanged(sender As Object, e As EventArgs) Handles chkLatexSuppressTitles.CheckedChanged

    End Sub

    Private Sub chkSuppressLatexPageNumbers_CheckedChanged(sender As Object, e As EventArgs) Handles chkSuppressLatexPageNumbers.CheckedChanged

    End Sub
End Class
