Imports System.Reflection
Imports LibLorbeto
Imports LibLorbetoWin.Globals

Friend Class frmGetDate

    Public Event EntryCancelled()
    Public Event EntryAccepted()

    Private BlankDate As Date = Date.FromOADate(0)

    Private cDateSubs As clsDateSubs
    Private mvarEnteredDate As Date
    Private mvarDefaultDate As Date
    Public DateOk As Boolean
    Private DisplayFormat As String
    Private DayFirst As Boolean
    Private FirstFieldLeft As Integer
    Private SecondFieldLeft As Integer

    Public WriteOnly Property Title As String
        Set(value As String)
            Me.Text = value
        End Set
    End Property

    Public Property EnteredDate As Date
        Get
            Return mvarEnteredDate
        End Get
        Private Set(value As Date)
            ' Any time part is dropped, so callers always get midnight.
            mvarEnteredDate = value.Date
        End Set
    End Property

    Public Property DefaultDate As Date
        Private Get
            Return mvarDefaultDate
        End Get
        Set(value As Date)
            ' The time part is dropped before DT1 sees the value.
            mvarDefaultDate = value.Date
            ' DT1 control needs to be in range 1/1/1753 - 31/12/9998
            Try
                ' Outside DT1's range the picker is hidden, but the text fields still show the
                ' default.
                DT1.Value = mvarDefaultDate
                DT1.Visible = True
            Catch ex As Exception
                DT1.Visible = False
                cLog.AddAction("DT1 date/time picker hidden due to out-of-range date: " & mvarDefaultDate, Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' The designer positions of the first two fields are kept so SetupForm can swap day and month
    ''' into system order.
    ''' </summary>
    Public Sub New(ByRef DateClass As clsDateSubs)
        InitializeComponent()
        cDateSubs = DateClass
        FirstFieldLeft = txtDay.Left
        SecondFieldLeft = TxtMonth.Left
    End Sub

    ''' <summary>
    ''' Trap ESC key and default to cancel.
    ''' Trap other key presses...
    ''' </summary>
    Private Sub frmGetDate_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Escape sets Cancel before hiding, which is what makes GetDate return Date.MinValue.
        If e.KeyChar = ChrW(Keys.Escape) Then
            Me.DialogResult = DialogResult.Cancel
            e.Handled = True
            Me.Hide()
        ElseIf CStr(e.KeyChar) = vbCr Then
            ' CR at end of entry; if all entries present do some checks...
            If txtDay.Text = "" Then
                txtDay.Select()
            ElseIf TxtMonth.Text = "" Then
                TxtMonth.Select()
            ElseIf TxtYear.Text = "" Then
                TxtYear.Select()
            Else
                ' Enter never accepts a year shorter than four digits. Two digits are expanded and
                ' focus stays on the year, so a second Enter is needed: "49" becomes 2049, "50"
                ' becomes 1950. One or three digits only refocus the year.
                If Len(TxtYear.Text) < 4 Then
                    ' Just 2 digits?
                    If Len(TxtYear.Text) = 2 Then
                        ' if 50 or above, then 19nn, else 20nn
                        If Val(TxtYear.Text) >= 50 Then
                            TxtYear.Text = CInt(TxtYear.Text) + 1900
                        Else
                            TxtYear.Text = CInt(TxtYear.Text) + 2000
                        End If
                        TxtYear.Select()
                    Else
                        TxtYear.Select()
                    End If
                Else
                    If DateApproved() = True Then
                        e.Handled = True
                        Me.Hide()
                    End If
                End If
            End If

        Else
            ' carry on
        End If
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Check what's been entered is a valid date
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If DateApproved() Then
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Check the entry.
    ''' </summary>
    ''' <returns>True if a valid date has been entered, false if not</returns>
    Private Function DateApproved() As Boolean
        Try
            ' Empty or non-numeric text makes CInt throw, which is reported as "Invalid Date".
            ' DateSerial rolls an out-of-range day or month forward, so a result whose day or
            ' month differs from the entry is rejected as "Invalid Date".
            Dim Candidate As Date = DateSerial(CInt(TxtYear.Text), CInt(TxtMonth.Text), CInt(txtDay.Text))
            If Candidate.Month <> CInt(TxtMonth.Text) OrElse Candidate.Day <> CInt(txtDay.Text) Then
                Throw New ArgumentOutOfRangeException("Invalid Date")
            End If
            mvarEnteredDate = Candidate
            Return True
        Catch ex As Exception
            MsgBox("Invalid Date")
            lblDate.Text = ""
            txtDay.Select()
            Return False
        End Try
    End Function

    Private Sub txtDay_GotFocus(sender As Object, e As EventArgs) Handles txtDay.GotFocus
    End Sub

    Private Sub txtDay_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDay.KeyPress
        If e.KeyChar = ChrW(Keys.Back) Then
            e.Handled = False
            If Len(txtDay.Text) = 0 Then
                If DayFirst Then
                    ' do nothing, nowhere else to go
                Else
                    TxtMonth.Select()
                    TxtMonth.Select(0, TxtMonth.Text.Length)
                    e.Handled = True
                End If
            Else
                Exit Sub
            End If

        End If
        ' Separators and Tab are swallowed and move to the next field in display order.
        If e.KeyChar = "-"c Or e.KeyChar = "."c Or e.KeyChar = "/"c Or e.KeyChar = ChrW(Keys.Tab) Then
            e.Handled = True
            If DayFirst Then
                TxtMonth.Select()
            Else
                TxtYear.Select()
            End If
        End If
        ' Backspace only reaches this check when the field is empty, so suppressing it deletes
        ' nothing.
        If e.KeyChar < ChrW(Keys.D0) Or e.KeyChar > ChrW(Keys.D9) Then
            e.Handled = True
        Else

        End If
    End Sub

    Private Sub txtDay_KeyUp(sender As Object, e As KeyEventArgs) Handles txtDay.KeyUp
    End Sub

    Private Sub txtDay_LostFocus(sender As Object, e As EventArgs) Handles txtDay.LostFocus
        ' When cancelling, the field is not padded or re-selected, so Escape and Cancel are not
        ' held up by a bad day.
        If Me.DialogResult <> DialogResult.Cancel Then
            If Len(txtDay.Text) = 1 Then
                ' If only 1 digit, add a zero
                txtDay.Text = "0" & txtDay.Text
            End If

            ' A day outside 1 to 31 takes focus back to the day field.
            If Val(txtDay.Text) > 31 Or Val(txtDay.Text) <= 0 Then txtDay.Select()

        End If
    End Sub

    Private Sub TxtMonth_GotFocus(sender As Object, e As EventArgs) Handles TxtMonth.GotFocus
    End Sub

    Private Sub TxtMonth_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMonth.KeyPress
        If e.KeyChar = ChrW(Keys.Back) Then ' backspace
            If Len(TxtMonth.Text) = 0 Then
                If DayFirst Then
                    txtDay.Select()
                    txtDay.SelectAll()
                    e.Handled = True
                Else
                    e.Handled = False
                End If
            Else
                e.Handled = False
                Exit Sub
            End If

        End If
        If e.KeyChar = "-"c Or e.KeyChar = "."c Or e.KeyChar = "/"c Or e.KeyChar = ChrW(Keys.Tab) Then
            e.Handled = True
            If DayFirst Then
                TxtYear.Select()
            Else
                txtDay.Select()
            End If

        End If
        If e.KeyChar = ChrW(Keys.Tab) Then
            If DayFirst Then
                TxtYear.Select()
            Else
                txtDay.Select()
            End If
            e.Handled = True
        End If
        If e.KeyChar < ChrW(Keys.D0) Or e.KeyChar > ChrW(Keys.D9) Then
            e.Handled = True
        Else
            ' carry on
        End If
    End Sub

    Private Sub TxtMonth_LostFocus(sender As Object, e As EventArgs) Handles TxtMonth.LostFocus
        If Me.DialogResult <> DialogResult.Cancel Then
            If Len(TxtMonth.Text) = 1 Then TxtMonth.Text = "0" & TxtMonth.Text 'if only 1 digit, add a zero
        End If
    End Sub

    Private Sub TxtYear_GotFocus(sender As Object, e As EventArgs) Handles TxtYear.GotFocus
        TxtYear.SelectAll()
    End Sub

    Private Sub TxtYear_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtYear.KeyPress
        'checks that what's been pressed is a number...
        Try
            If e.KeyChar < ChrW(Keys.D0) Or e.KeyChar > ChrW(Keys.D9) Then
                If e.KeyChar = ChrW(Keys.Back) Then 'backspace
                    ' Backspace at the start of the year steps back to the field before it on
                    ' screen. Anywhere else it is passed through unhandled.
                    If TxtYear.SelectionStart = 0 Then
                        ' step back to previous field
                        e.Handled = True
                        If DayFirst Then
                            TxtMonth.Select()
                            TxtMonth.Select(0, TxtMonth.Text.Length)
                        Else
                            txtDay.Select()
                            txtDay.Select(0, txtDay.Text.Length)
                        End If
                    Else
                    End If
                ElseIf e.KeyChar = ChrW(Keys.Tab) Then
                    ' Tab from the year wraps round to the first field in display order.
                    e.Handled = True
                    If DayFirst Then
                        txtDay.Select()
                    Else
                        TxtMonth.Select()
                    End If
                ElseIf e.KeyChar = "."c Then
                    ' do nothing
                Else
                    e.Handled = True
                End If
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub SetupForm()
        ' Setup fields for entry of date
        Try
            lblSlash1.Text = cDateSubs.DateSeparator()
            lblSlash2.Text = lblSlash1.Text
            ' format from settings
            If Me.cDateSubs.SysDateMonthField > Me.cDateSubs.SysDateDayField Then
                DisplayFormat = "DD/MM"
                DayFirst = True
            Else
                DisplayFormat = "MM/DD"
                DayFirst = False
            End If
            SetupFields()
            ' Use Groupbox text to indicate date format.
            Me.GroupBox1.Text = DisplayFormat
            ' Change where user places the cursor when selecting the form
            If DayFirst Then
                txtDay.Left = FirstFieldLeft
                TxtMonth.Left = SecondFieldLeft
            Else
                TxtMonth.Left = FirstFieldLeft
                txtDay.Left = SecondFieldLeft
            End If
            If DayFirst Then
                txtDay.Select()
            Else
                TxtMonth.Select()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Set up fields from date value.
    ''' </summary>
    Private Sub SetupFields()
        Try
            ' Date.MinValue means no default was given, so today's date is used.
            If mvarDefaultDate.Equals(Date.MinValue) = False Then
                ' A proper date has been entered - for example from a datagridview
                mvarEnteredDate = mvarDefaultDate
            Else
                ' just use the current date
                mvarEnteredDate = Now.Date
            End If

            txtDay.Text = Format(mvarEnteredDate.Day, "00")
            TxtMonth.Text = Format(mvarEnteredDate.Month, "00")
            TxtYear.Text = Format(mvarEnteredDate.Year, "0000")

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Main function to get the date. If not correctly provided, returns minimum date value.
    ''' </summary>
    ''' <param name="OptionalTitle">If passed, sets the title on the dialog box, otherwise "Enter the date (DD/MM)"</param>
    Public Function GetDate(Optional ByVal OptionalTitle As String = "", Optional ByVal vDefaultDate As Date = Nothing) As Date
        Dim ReturnDate As Date
        Try
            ' A Date left as Nothing equals Date.MinValue, so an omitted default keeps whatever
            ' DefaultDate this instance already holds.
            If vDefaultDate.Equals(Date.MinValue) = False Then
                DefaultDate = vDefaultDate
            End If

            ' This runs after DefaultDate has set DT1, whose ValueChanged writes unpadded fields.
            ' SetupFields then overwrites them with zero-padded values.
            SetupForm()

            If OptionalTitle = "" Then
                Title = "Enter the date (" & DisplayFormat & ")"
            Else
                Title = OptionalTitle
            End If

            ' DateOk is reset before each showing. Only Cancel, or Escape, clears it, and then the
            ' loop ends and Date.MinValue is returned.
            Do
                DateOk = True
                ' Hide rather than Close ends ShowDialog, so the form and its fields stay
                ' available after it returns.
                ShowDialog()
                If Me.DialogResult = DialogResult.Cancel Then
                    DateOk = False
                    Exit Do
                Else
                    ReturnDate = EnteredDate
                End If
            Loop Until DateOk = True
            If DateOk Then Return ReturnDate
            Return Date.MinValue ' separate test, perhaps more easily seen than "Loop Until DateOk=True OR CANCELLED"
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Return Date.MinValue
        End Try

    End Function

    Private Sub frmGetDate_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub

    Private Sub txtDay_TextChanged(sender As Object, e As EventArgs) Handles txtDay.TextChanged
    End Sub

    Private Sub TxtYear_TextChanged(sender As Object, e As EventArgs) Handles TxtYear.TextChanged
    End Sub

    Private Sub DT1_ValueChanged(sender As Object, e As EventArgs) Handles DT1.ValueChanged
        Try
            ' These values are not zero-padded, for example "5" for the fifth day.
            txtDay.Text = DT1.Value.Date.Day.ToString
            TxtMonth.Text = DT1.Value.Date.Month.ToString
            TxtYear.Text = DT1.Value.Date.Year.ToString
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        MsgBox("Enter the date manually or use the Date/Time picker control at the bottom of the form." & vbNewLine & "(The Date/Time picker won't show for dates older than 1753.)")
    End Sub
End Class
