' Collects a time of day through hour, minute and optional seconds text boxes and returns it to
' the caller in EnteredTime. The caller first picks a mode with SetupForHHMM or SetupForHHMMSS,
' which sets GetSeconds and shows or hides the seconds box, and may prefill the boxes with
' SetDefaultTime. OK validates the ranges and sets DialogResult to OK. Cancel sets DialogResult to
' Cancel. Both hide the form rather than closing it, so the caller can still read EnteredTime
' afterwards.
Imports LibLorbeto45
Imports System.Runtime

Friend Class frmGetTime
    Inherits System.Windows.Forms.Form

    Private cText As New clsText
    ''' <summary>
    ''' Starts False, so the seconds box is ignored until SetupForHHMMSS is called.
    ''' </summary>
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

    Public Sub SetDefaultTime(ByVal DefaultTime As System.DateTime)

        txtHours.Text = Format(DefaultTime, "HH")
        txtMinutes.Text = Format(DefaultTime, "mm")
        ' Seconds are filled even in HH:mm mode, where they are never parsed. For example,
        ' 14:05:09 gives "14", "05" and "09".
        txtSeconds.Text = Format(DefaultTime, "ss")

    End Sub

    Private Sub cmdCancel_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdCancel.Click

        EnteredTime = System.DateTime.FromOADate(0)

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Me.Hide()

    End Sub

    Private Sub txtHours_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtHours.Enter


        txtHours.SelectAll()


    End Sub


    Private Sub txtMinutes_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtMinutes.Enter

        txtMinutes.SelectAll()

    End Sub

    Private Sub txtSeconds_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtSeconds.Enter

        txtSeconds.SelectAll()

    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        Try
            ' CInt throws on text that is not a number, and the Catch block below reports it. It
            ' rounds decimals, so "23.6" becomes 24 and fails the range check.
            If CInt(txtHours.Text) >= 0 And CInt(txtHours.Text) <= 23 Then

                If CInt(txtMinutes.Text) >= 0 And CInt(txtMinutes.Text) <= 59 Then

                    ' AndAlso short-circuits, so the seconds box is only parsed when
                    ' GetSeconds is True; it still holds its last value while hidden.
                    If GetSeconds AndAlso (CInt(txtSeconds.Text) >= 0 And CInt(txtSeconds.Text) <= 59) Then

                        EnteredTime = TimeSerial(txtHours.Text, txtMinutes.Text, txtSeconds.Text)

                    Else

                        ' The Else branch is reached either in HH:mm mode or when the seconds are
                        ' out of range. This test tells the two cases apart.
                        If GetSeconds Then
                            MsgBox("Seconds must be 0 to 59")
                            Exit Sub
                        End If

                        EnteredTime = TimeSerial(txtHours.Text, txtMinutes.Text, 0)

                    End If

                Else

                    MsgBox("Minutes must be 0 to 59")
                    Exit Sub

                End If

            Else

                MsgBox("Hours must be 0 to 23 (24-hour format, where you add 12 to hours after midday. E.g. 9am is 09, 9pm is 21)")
                Exit Sub

            End If


            ' When the form is shown with ShowDialog, setting DialogResult ends the modal loop.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK

            Me.Hide()

        Catch err As Exception

            MsgBox("Please use 0-23 for hours, 0-59 for minutes and seconds.")

        End Try

    End Sub

    Private Sub frmGetTime_Activated(sender As System.Object, e As System.EventArgs) Handles Me.Activated

        ' Puts the cursor in the hours box each time the form is activated.
        txtHours.Focus()

    End Sub

    Private Sub frmGetTime_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
    End Sub
End Class
