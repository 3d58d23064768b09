' Dialog for picking a date range: the combo of preset periods drives two labels holding the start
' and end dates, and clicking either label lets the user edit it. Loading fills the combo and
' preselects one entry, which runs the selection handler so the labels are filled before the form
' is first shown. OK and Cancel both hide the form rather than close it, and only OK sets an OK
' result.
Imports LibLorbeto
Imports LibLorbetoWin.Globals

Public Class frmDateRange

    Dim cDateSubs As New clsDateSubs

    Private Sub frmDateRange_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FillCombo()
    End Sub

    Private Sub FillCombo()
        cmbDates.Items.Add("Today")
        cmbDates.Items.Add("Yesterday")
        cmbDates.Items.Add("This Week (Mon-Today)")
        cmbDates.Items.Add("Last Week")
        cmbDates.Items.Add("This Month (1st-Today)")
        cmbDates.Items.Add("Last Month")
        cmbDates.Items.Add("This Calendar Year (1 Jan-Today)")
        cmbDates.Items.Add("Last Calendar Year")
        cmbDates.Items.Add("This Financial Year (1 July-Today)")
        cmbDates.Items.Add("Last Financial Year")
        cmbDates.Items.Add("Custom Range")
        ' Items must be added first; setting index 8 raises SelectedIndexChanged, so the labels
        ' start as the current financial year.
        cmbDates.SelectedIndex = 8
    End Sub

    Private Sub cmbDates_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDates.SelectedIndexChanged
        Dim cDT1 As DateTime
        Dim cDT2 As DateTime
        Dim MondayCount As Integer

        ' Both labels default to today, so ranges ending today set only the start. Today (0),
        ' Custom Range (10) and any other unlisted index reach Case Else with both labels left as
        ' today.
        lblFromDate.Text = (Now).Date.ToString
        lblToDate.Text = (Now).Date.ToString

        Select Case cmbDates.SelectedIndex
            Case 1 ' Yesterday
                lblFromDate.Text = (Now.AddDays(-1)).Date.ToString
                lblToDate.Text = (Now.AddDays(-1)).Date.ToString
            Case 2 ' This week-from this Monday up to today
                cDT1 = Now
                cDT2 = cDT1.Date
                ' Steps back a day at a time until a Monday; on a Wednesday that is two steps, and
                ' on a Monday the range is just today.
                Do
                    If cDT2.DayOfWeek = DayOfWeek.Monday Then Exit Do
                    cDT2 = cDT2.AddDays(-1)
                Loop
                lblFromDate.Text = cDT2.Date.ToString
            Case 3 ' Last week complete
                cDT1 = Now
                cDT2 = cDT1.Date
                MondayCount = 0
                ' Today counts if it is a Monday, so the second Monday found is always the
                ' previous week's; from a Monday the walk goes back seven days.
                Do
                    If cDT2.DayOfWeek = DayOfWeek.Monday Then MondayCount = MondayCount + 1
                    If MondayCount >= 2 Then Exit Do
                    cDT2 = cDT2.AddDays(-1)
                Loop
                lblFromDate.Text = cDT2.Date.ToString
                ' The end is the Sunday of that Monday's week.
                Do
                    If cDT2.DayOfWeek = DayOfWeek.Sunday Then Exit Do
                    cDT2 = cDT2.AddDays(1)
                Loop
                lblToDate.Text = cDT2.Date.ToString
            Case 4 ' This Month - 1st to Today
                lblFromDate.Text = DateSerial(Now.Year, Now.Month, 1).Date.ToString
            Case 5 ' Last Month
                ' Only the year and month of the shifted date are used, so a short target month
                ' does no harm; in January this yields December of the year before.
                cDT1 = (Now.AddMonths(-1))
                lblFromDate.Text = DateSerial(cDT1.Year, cDT1.Month, 1).Date.ToString
                lblToDate.Text = DateSerial(cDT1.Year, cDT1.Month, System.DateTime.DaysInMonth(cDT1.Year, cDT1.Month)).ToString
            Case 6 ' This Calendar Year
                lblFromDate.Text = DateSerial(Now.Year, 1, 1).Date.ToString
            Case 7 ' Last Calendar Year
                lblFromDate.Text = DateSerial(Now.Year - 1, 1, 1).Date.ToString
                lblToDate.Text = DateSerial(Now.Year - 1, 12, 31).Date.ToString
            Case 8 ' This Financial Year
                ' January to June belong to the year that began the previous July. In March the
                ' range is 1 July last year to today.
                If Now.Month <= 6 Then
                    cDT1 = DateSerial(Now.Year - 1, 7, 1).Date
                Else
                    cDT1 = DateSerial(Now.Year, 7, 1).Date
                End If
                lblFromDate.Text = cDT1.ToString
                ' The end is today.
                lblToDate.Text = (Now).Date.ToString
            Case 9 ' Last Financial Year
                ' From July on, the last financial year ended this 30 June; before July it ended
                ' 30 June of the year before.
                If Now.Month >= 7 Then
                    lblFromDate.Text = DateSerial(Now.Year - 1, 7, 1).Date.ToString
                    lblToDate.Text = DateSerial(Now.Year, 6, 30).Date.ToString
                Else
                    lblFromDate.Text = DateSerial(Now.Year - 2, 7, 1).Date.ToString
                    lblToDate.Text = DateSerial(Now.Year - 1, 6, 30).Date.ToString
                End If
            Case Else
                Exit Sub
        End Select

    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Hide()
    End Sub

    Private Sub lblFromDate_Click(sender As Object, e As EventArgs) Handles lblFromDate.Click
        Try
            ' The label text is parsed back with DateValue, so it must hold a date string.
            Dim dte As DateTime = cGetDate.GetDate("Enter starting date", DateValue(lblFromDate.Text))
            ' If GetDate returns this date, the label keeps its value.
            If dte = #12/30/1899# Then Exit Sub
            lblFromDate.Text = (dte).Date.ToString
        Catch ex As Exception
            ' Any failure, such as text DateValue cannot parse, is logged and leaves the label
            ' unchanged.
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub lblToDate_Click(sender As Object, e As EventArgs) Handles lblToDate.Click
        Try
            Dim dte As DateTime = cGetDate.GetDate("Enter ending date", DateValue(lblToDate.Text))
            If dte = #12/30/1899# Then Exit Sub
            lblToDate.Text = (dte).Date.ToString
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
End Class
