' Lets the user pick a from/to date range, either from preset periods in a combo box or by
' clicking either date label to open a date picker. Each combo change first resets both labels to
' today, then the Select Case overwrites whichever ends the preset defines. The labels hold the
' result as date text that the click handlers parse back with DateValue. OK marks the dialog
' result before hiding; Cancel only hides.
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
        ' Setting the index raises SelectedIndexChanged, so the labels open showing this financial
        ' year.
        cmbDates.SelectedIndex = 8

    End Sub

    Private Sub cmbDates_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDates.SelectedIndexChanged

        ' Presets that set only a start date keep today as the end. Today (0) and Custom Range
        ' (10) have no case, so they show today for both.
        lblFromDate.Text = Now.Date.ToString
        lblToDate.Text = Now.Date.ToString

        'Today
        'Yesterday
        'This Week (Mon-Today)
        'Last Week
        'This Month(1st-Today)
        'Last Month
        'This Calendar Year(1 Jan-Today)
        'Last Calendar Year
        'This Financial Year(1 July-Today)
        'Last Financial Year
        Select Case Me.cmbDates.SelectedIndex

            Case 1 'Yesterday
                lblFromDate.Text = Now.AddDays(-1).Date.ToString
                lblToDate.Text = Now.AddDays(-1).Date.ToString

            Case 2 ' This Week
                ' Walks back to the nearest Monday. A Wednesday steps back two days, and a Monday
                ' stays put.
                Dim dt As Date = Now.Date
                'Find Mon before this date
                Do Until dt.DayOfWeek = DayOfWeek.Monday
                    dt = dt.AddDays(-1)
                Loop
                lblFromDate.Text = dt.Date.ToString

            Case 3 ' Last Week
                'Find Mon before this date
                Dim dt As Date = Now.Date
                Dim I As Integer
                I = 0
                ' Counts Mondays while stepping back, stopping on the second one. A Monday counts
                ' itself, so from a Monday this lands seven days earlier.
                Do While I < 2
                    If dt.DayOfWeek = DayOfWeek.Monday Then I += 1
                    If I < 2 Then dt = dt.AddDays(-1)
                Loop
                'dt= start of this week, so minus another week
                lblFromDate.Text = dt.Date.ToString
                'Now set the end date
                Do Until dt.DayOfWeek = DayOfWeek.Friday
                    dt = dt.AddDays(1)
                Loop
                lblToDate.Text = dt.Date.ToString

            Case 4 ' This Month - first 
                lblFromDate.Text = DateSerial(Now.Year, Now.Month, 1).Date.ToString

            Case 5 'Last Month
                ' AddMonths(-1) in January yields December of the previous year, so the year rolls
                ' back too.
                Dim dt As Date = Now.AddMonths(-1)
                lblFromDate.Text = DateSerial(dt.Year, dt.Month, 1).Date.ToString
                ' DaysInMonth supplies the last day, including 29 for a leap-year February.
                lblToDate.Text = DateSerial(dt.Year, dt.Month, DateTime.DaysInMonth(dt.Year, dt.Month)).ToString

            Case 6 ' This Calendar Year(1 Jan-Today)
                lblFromDate.Text = DateSerial(Now.Year, 1, 1).Date.ToString

            Case 7 'Last Calendar Year
                lblFromDate.Text = DateSerial(Now.Year - 1, 1, 1).Date.ToString
                lblToDate.Text = DateSerial(Now.Year - 1, 12, 31).Date.ToString

            Case 8 ' This Financial Year(1 July-Today)
                Dim dt As Date
                ' January to June belong to the year that began the previous July. In March, the
                ' range runs from 1 July last year to today.
                If Now.Month <= 6 Then
                    dt = DateSerial(Now.Year - 1, 7, 1).Date
                Else
                    dt = DateSerial(Now.Year, 7, 1).Date
                End If
                lblFromDate.Text = dt.ToString
                lblToDate.Text = Now.Date.ToString

            Case 9 'Last Financial Year
                ' From July on, the last financial year ended this 30 June. In August of year Y it
                ' runs 1 July Y-1 to 30 June Y, and in March of year Y it runs 1 July Y-2 to 30
                ' June Y-1.
                If Now.Month >= 7 Then
                    lblFromDate.Text = DateSerial(Now.Year - 1, 7, 1).Date.ToString
                    lblToDate.Text = DateSerial(Now.Year, 6, 30).Date.ToString
                Else
                    lblFromDate.Text = DateSerial(Now.Year - 2, 7, 1).Date.ToString
                    lblToDate.Text = DateSerial(Now.Year - 1, 6, 30).Date.ToString
                End If

        End Select

    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        ' Hide rather than Close keeps the form instance and its labels available after the dialog
        ' returns.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Hide()
    End Sub

    Private Sub lblFromDate_Click(sender As Object, e As EventArgs) Handles lblFromDate.Click
        'Date picker
        Dim dt As Date
        Try
            ' DateValue throws on label text it cannot parse; the Catch logs it and leaves the
            ' label unchanged.
            dt = cGetDate.GetDate("Enter starting date", DateValue(lblFromDate.Text))
            ' A returned value equal to this literal is treated as no date chosen, so the label is
            ' kept.
            If dt <> #12/30/1899# Then
                lblFromDate.Text = dt.Date.ToString
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub lblToDate_Click(sender As Object, e As EventArgs) Handles lblToDate.Click
        Dim dt As Date
        Try
            ' Same as the start date: unparsable label text is logged, and the sentinel return
            ' leaves the label unchanged.
            dt = cGetDate.GetDate("Enter ending date", DateValue(lblToDate.Text))
            If dt <> #12/30/1899# Then
                lblToDate.Text = dt.Date.ToString
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
End Class
