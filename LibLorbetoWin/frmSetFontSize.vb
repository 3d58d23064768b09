' Lets the user set the application's shared UI font size in a dialog. On load, the current shared
' font is applied to the form and its size is shown. Another button refills the box with the
' default size. OK accepts only 8 to 18, rebuilds the shared font with the same name at the new
' size, and saves whether it differs from the default.
Imports LibLorbetoWin.Globals
Imports LibLorbeto.XMLClasses

Public Class frmSetFontSize
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            ' A non-numeric entry throws here and is caught by the outer Catch, so the dialog
            ' stays open.
            Dim Font As Double = CDbl(txtFontSize.Text)

            ' Both bounds are inclusive: 8 and 18 pass, while 7.5 is rejected.
            If Font < 8 Or Font > 18 Then
                MsgBox("Only values between 8 and 18 are allowed")
                Exit Sub
            End If

            Try
                cUIFont.UIFont = New Drawing.Font(cUIFont.UIFont.Name, Convert.ToSingle(Font))
                ' With a default of 9, entering 9 clears the override flag.
                If Font <> cUIFont.DefaultUIFont.Size Then
                    cSettings.sSet("OverrideFormFont", True)
                Else
                    cSettings.sSet("OverrideFormFont", False)
                End If
                MsgBox("Restart the application if you experience font scaling issues.")
            Catch ex As Exception
                MsgBox(ex.Message)
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try

            ' This is reached even if the inner Try failed, so the dialog still closes with OK
            ' after showing that error.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmSetFontSize_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            lblRange.Text = Replace(lblRange.Text, "@", modDateTime.DecimalSeparator)

            cFormFont.SetFormFont(Me, cUIFont.UIFont)
            SetValue(cUIFont.UIFont.Size)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click, lblRange.Click

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            SetValue(cUIFont.DefaultUIFont.Size)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SetValue(Value As Double)
        Try
            ' The rounded Double is implicitly converted to text, so 10.333 shows as 10.33.
            txtFontSize.Text = Math.Round(Value, 2)
        Catch ex As Exception
            txtFontSize.Text = Val(Value)
        End Try
    End Sub
End Class
