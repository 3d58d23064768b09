' Modal dialog that asks the user for a time of day as 24-hour hours and minutes, with optional
' seconds. Before showing it, the caller picks a mode with SetupForHHMM or SetupForHHMMSS and can
' prefill the boxes with SetDefaultTime. When it closes, the caller reads DialogResult and
' EnteredTime. OK sets EnteredTime only when every shown field is in range, and Cancel sets it to
' the zero OLE Automation date.
Option Strict On
Option Explicit On
Friend Class frmGetTime
    Inherits System.Windows.Forms.Form

    Dim cText As New clsText

    Dim GetSeconds As Boolean

    Public EnteredTime As Date

    Public Sub SetupForHHMM()
        GetSeconds = False
        Frame1.Text = "HH:mm"
        txtSeconds.Visible = False
        lblSecondsSplit.Visible = False
    End Sub

    Public Sub SetupForHHMMSS()
        GetSeconds = True
        Frame1.Text = "HH:mm:ss"
        txtSeconds.Visible = True
        lblSecondsSplit.Visible = True
    End Sub

    ''' <summary>
    ''' The seconds box is filled even in HH:mm mode, where it stays hidden and OK ignores it. For
    ''' example, 14:05:09 gives "14", "05" and "09".
    ''' </summary>
    Public Sub SetDefaultTime(DefaultTime As Date)
        txtHours.Text = Format(DefaultTime, "HH")
        txtMinutes.Text = Format(DefaultTime, "mm")
        txtSeconds.Text = Format(DefaultTime, "ss")
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' Setting DialogResult ends ShowDialog. Hiding rather than disposing leaves EnteredTime
        ' readable by the caller.
        EnteredTime = Date.FromOADate(0)
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub txtHours_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtHours.Enter
        txtHours.SelectAll()
    End Sub

    Private Sub txtMinutes_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMinutes.Enter
        txtMinutes.SelectAll()
    End Sub

    Private Sub txtSeconds_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSeconds.Enter
        txtSeconds.SelectAll()
    End Sub

    ''' <summary>
    ''' Checks hours, then minutes, then seconds, stopping at the first field out of range with a
    ''' message that names it. Non-numeric text makes CInt throw, which the Catch handles with a
    ''' general message. Because the ranges are checked first, TimeSerial never gets a value that
    ''' would roll over. With seconds hidden, 9 and 30 give 09:30:00.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Try
            If CInt(txtHours.Text) >= 0 And CInt(txtHours.Text) <= 23 Then
                If CInt(txtMinutes.Text) >= 0 And CInt(txtMinutes.Text) <= 59 Then
                    If GetSeconds AndAlso (CInt(txtSeconds.Text) >= 0 And CInt(txtSeconds.Text) <= 59) Then
                        EnteredTime = TimeSerial(CInt(txtHours.Text), CInt(txtMinutes.Text), CInt(txtSeconds.Text))
                    Else
                        If GetSeconds Then
                            MsgBox("Seconds must be 0 to 59")
                            Exit Sub
                        Else
                            EnteredTime = TimeSerial(CInt(txtHours.Text), CInt(txtMinutes.Text), 0)
                        End If
                    End If
                Else
                    MsgBox("Minutes must be 0 to 59")
                    Exit Sub
                End If
            Else
                MsgBox("Hours must be 0 to 23 (24-hour format, where you add 12 to hours after midday. E.g. 9am is 09, 9pm is 21)")
                Exit Sub
            End If

            Me.DialogResult = DialogResult.OK
            Me.Hide()

        Catch ex As Exception
            MsgBox("Please use 0-23 for hours, 0-59 for minutes and seconds.")
        End Try

    End Sub

    Private Sub frmGetTime_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Puts the cursor in the hours box each time the form becomes active.
        txtHours.Focus()

    End Sub

    Private Sub frmGetTime_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
