''' <summary>
''' A dialog that sets a project word-count target between a start and an end date, shows progress
''' toward it, and writes the values back to the project. Load fills the labels and text boxes from
''' the project while change handling is suppressed, then calls Recalc once. After that, editing
''' either text box, picking a date or pressing Copy calls Recalc again. Recalc reads only the
''' on-screen controls, so SaveValues stores exactly what the user sees. SuppressChange and the f
''' flag keep Recalc from running during setup or re-entering itself.
''' </summary>
Friend Class frmWordTarget
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Starts True so any TextChanged events raised while InitializeComponent builds the controls
    ''' make Recalc exit before cProject is set.
    ''' </summary>
    Private SuppressChange As Boolean = True
    Private cProject As LibYW7.clsProject
    Public Sub New(ProjectClass As LibYW7.clsProject)

        ' This call is required by the designer.
        InitializeComponent()

        ' Cleared after designer setup; Load sets it again while it fills the controls.
        SuppressChange = False
        cProject = ProjectClass
    End Sub

    Private Sub cmdCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCopy.Click
        ' Using the current project count as the start count makes words-so-far zero, so the whole
        ' target remains to be written.
        txtStartCount.Text = lblProjCount.Text
        Recalc()
    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Me.Close()
        LibLorbetoWin.Globals.cDelay.DoEvents()
    End Sub

    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        ' Values are saved before closing, because the form's controls are the only place the
        ' edits are held.
        SaveValues()

        Me.Close()
        LibLorbetoWin.Globals.cDelay.DoEvents()
    End Sub
    Private Sub frmWordTarget_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            SuppressChange = True
            lblStatus.Text = ""
            Me.Text = "Project word count target (yWriter (c) Lorbeto Software)"
            Me.Icon = My.Resources.yWriter7ico

            lblTitle.Text = cProject.Title
            lblAuthor.Text = cProject.AuthorName
            lblProjCount.Text = cProject.Wordcount

            'Load deadlines
            If CLng(cProject.WordTargetEndDate.ToOADate) > 0 Then
                lblEndDate.Text = cProject.WordTargetEndDate
            Else
                lblEndDate.Text = Now.Date.AddDays(30)
            End If
            If CLng(cProject.WordTargetStartDate.ToOADate) > 0 Then
                lblStartDate.Text = cProject.WordTargetStartDate
            Else
                lblStartDate.Text = Now.Date
            End If

            txtWordsToWrite.Text = cProject.WordTarget
            txtStartCount.Text = cProject.WordCountStart
            ' Suppression is lifted only after both text boxes are filled, so Recalc runs once
            ' with complete values instead of once per box.
            SuppressChange = False
            Recalc()

            LibLorbetoWin.Globals.cFormFont.SetFormFont(Me, LibLorbetoWin.Globals.cUIFont.UIFont)
        Catch ex As Exception
            LibLorbetoWin.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Re-entry guard for Recalc. Every exit path after it is set resets it to False; otherwise
    ''' Recalc would stay disabled for the rest of the form's life.
    ''' </summary>
    Private f As Boolean
    Private Sub Recalc()
        Dim EndCount As Integer 'the total to add to the original count
        Dim ProjCount As Integer 'the total project word count
        Dim intStartCount As Integer 'Actual start count
        Dim NumDays As Integer 'Number of days from start date to end date
        Dim WordsPerDay As Integer 'Self explanatory
        Dim DaysLeft As Integer 'Again self explanatory
        Dim WordsSoFar As Integer 'Actual WordcountNow - StartCount
        Dim WordsToWrite As Integer 'Project Word target
        Dim PCent As Single 'Completed %

        Try
            If SuppressChange = True Then Exit Sub
            If f = True Then Exit Sub
            f = True
            Dim w As New LibLorbetoWin.clsProgress

            ' All outputs are blanked first, so an early exit below leaves "N/A" or empty fields
            ' rather than figures from an earlier run.
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = 1
            ProgressBar1.Value = 0
            lblStart.Text = ""
            lblMid.Text = ""
            lblEnd.Text = ""
            lblTotalWords.Text = ""
            lblEnd.ForeColor = SystemColors.WindowText
            lblWordsPerDay.Text = "N/A"
            lblNumDays.Text = "N/A"
            lblStatus.Text = ""

            intStartCount = Val(txtStartCount.Text)

            ' Once the start date has passed, days are counted inclusively from today. For
            ' example, with a start on the 1st and an end on the 10th, viewing on the 5th gives
            ' 10-5+1 = 6 days, and viewing before the 1st gives 10.
            If Now.Date > DateValue(lblStartDate.Text) Then
                NumDays = (DateValue(lblEndDate.Text) - Now.Date).Days + 1
            Else
                NumDays = (DateValue(lblEndDate.Text) - DateValue(lblStartDate.Text)).Days + 1
            End If

            ' Zero or fewer days means the end date is before today, or before the start date.
            If NumDays <= 0 Then
                lblStatus.Text = "Please ensure the end date is ahead of today's date"
                lblEnd.ForeColor = LibLorbeto.cColours.RedInk
                f = False
                Exit Sub
            End If
            lblNumDays.Text = (NumDays)
            ' A non-numeric target makes CDbl throw; the Catch below logs it and clears f.
            If CDbl(txtWordsToWrite.Text) = 0 Then
                lblStatus.Text = "Need a TARGET word count"
                f = False
                Exit Sub
            End If

            WordsSoFar = lblProjCount.Text - Val(txtStartCount.Text)

            WordsToWrite = Val(txtWordsToWrite.Text)
            ' The tiny addend keeps the divisor nonzero, for example when Val turns "0.4" into 0.
            ' With 500 words written out of 2000 the result is about 0.25, shown as 25.0%.
            PCent = WordsSoFar / (WordsToWrite + 0.0001)
            ' The Double quotient is rounded into an Integer. For example, 2000 target, 500 done
            ' and 6 days gives 1500/6 = 250 words per day.
            WordsPerDay = (WordsToWrite - WordsSoFar) / NumDays

            ' Only exceeding the target stops here. Exactly meeting it falls through and reports 0
            ' more words.
            If WordsToWrite - WordsSoFar < 0 Then
                lblStatus.Text = "Word count achieved"
                f = False
                Exit Sub
            End If
            lblWordsPerDay.Text = WordsPerDay

            lblTotalWords.Text = intStartCount + WordsToWrite
            lblMid.Text = WordsSoFar & " done (" & Format(PCent, "0.0%") & ")"

            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = WordsToWrite
            ' If the project count is below the start count, this value is negative, so the bar
            ' is shown empty.
            ProgressBar1.Value = Math.Max(0, WordsSoFar)
            lblStatus.Text = "You need to write " & (WordsToWrite - WordsSoFar) & " more words"

            lblStart.Text = intStartCount
            lblEnd.Text = intStartCount + WordsToWrite
            f = False
        Catch ex As Exception
            f = False
            LibLorbetoWin.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub SaveValues()
        Dim sNum As String

        ' A failed conversion skips only that assignment, so QuickSave still runs with whatever
        ' fields were set.
        On Error Resume Next

        cProject.WordTargetEndDate = DateValue(lblEndDate.Text)
        cProject.WordTargetStartDate = DateValue(lblStartDate.Text)
        sNum = txtStartCount.Text
        cProject.WordCountStart = CInt(sNum)
        sNum = txtWordsToWrite.Text
        cProject.WordTarget = CInt(sNum)
        cProject.QuickSave()
    End Sub

    Private Sub frmWordTarget_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' The Cancel flag is written back unchanged, so closing always proceeds.
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub lblEndDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblEndDate.Click
        Dim NewDate As Date

        Try
            ' A label that doesn't hold a date is reset to today, so the DateValue call below
            ' doesn't throw.
            If IsDate(lblEndDate.Text) = False Then lblEndDate.Text = Now.Date
            NewDate = LibLorbetoWin.Globals.cGetDate.GetDate("End date", DateValue(lblEndDate.Text))
            ' A returned date whose whole OLE value is 0 leaves the label unchanged. Recalc still
            ' runs.
            If CLng(NewDate.ToOADate()) <> 0 Then
                lblEndDate.Text = NewDate.Date
            End If
            Recalc()
        Catch ex As Exception
            LibLorbetoWin.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub lblStartDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblStartDate.Click
        Dim NewDate As Date

        Try
            If IsDate(lblStartDate.Text) = False Then lblStartDate.Text = Now.Date
            ' Works the same way as the end-date picker. After a change, Recalc decides whether
            ' days are counted from this date or from today.
            NewDate = LibLorbetoWin.Globals.cGetDate.GetDate("Start date", DateValue(lblStartDate.Text))
            If CLng(NewDate.ToOADate()) <> 0 Then
                lblStartDate.Text = NewDate.Date
            End If
            Recalc()

        Catch ex As Exception
            LibLorbetoWin.Globals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub txtWordsToWrite_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtWordsToWrite.TextChanged
        ' Runs on every keystroke; partial input such as an empty box makes CDbl throw inside
        ' Recalc, where the error is caught and logged.
        Recalc()
    End Sub
    Private Sub txtStartCount_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStartCount.TextChanged
        Recalc()
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        LibLorbetoWin.Globals.cLang.TransMsgBox("Enter the start and end dates, number of words to write and your starting word count.(Target is the number of words you have to write between the given dates, NOT the finished word count.")
    End Sub
End Class
