' A dialog for choosing the shared UI font size between 8 and 18. Load applies the current UI font
' to this form and fills the box with the current size, and Button1 puts the default size back in
' the box. OK checks the range, builds a new font in the same family at that size, and stores
' whether it differs from the default in the OverrideFormFont setting. It then closes with
' DialogResult OK.
Imports LibLorbeto.XMLClasses.modDateTime
Public Class frmSetFontSize

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        Try

            Dim fontsize As Double
            ' Non-numeric text fails this conversion, and the outer handler shows and logs the
            ' error, so the dialog stays open.
            fontsize = txtFontSize.Text

            ' The bounds are inclusive: 8 and 18 are accepted, while 7.5 or 18.5 are rejected and
            ' the dialog stays open.
            If fontsize < 8 Or fontsize > 18 Then
                MsgBox("Only values between 8 and 18 are allowed")
                Exit Sub
            End If

            Try
                LibLorbetoWin.Globals.modGlobals.cUIFont.UIFont = New Font(Globals.modGlobals.cUIFont.UIFont.Name, fontsize)

                ' For example, if the default is 9 and 12 is chosen, the override flag is True;
                ' choosing 9 stores False.
                If fontsize <> Globals.modGlobals.cUIFont.DefaultUIFont.Size Then
                    Globals.modGlobals.cSettings.sSet("OverrideFormFont", True)
                Else
                    Globals.modGlobals.cSettings.sSet("OverrideFormFont", False)
                    MsgBox("Restart yWriter if you experience font scaling issues.")
                End If

            Catch ex As Exception
                MsgBox(ex.Message)
                Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

            ' Failures in the inner block are caught above, so the dialog still closes with OK
            ' even if the font was not applied.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
            Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmSetFontSize_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            ' The "@" in the range label becomes the decimal separator from the imported
            ' modDateTime module.
            lblRange.Text = Replace(lblRange.Text, "@", DecimalSeparator)

            Globals.modGlobals.cFormFont.SetFormFont(Me, Globals.modGlobals.cUIFont.UIFont)

            Me.SetValue(Globals.modGlobals.cUIFont.UIFont.Size)

            Exit Sub

        Catch ex As Exception
        End Try
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click, lblRange.Click

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            SetValue(Globals.modGlobals.cUIFont.DefaultUIFont.Size)
            Exit Sub
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SetValue(Value As Double)
        Try
            ' This rounds to two decimals, e.g. 9.333 shows as 9.33.
            txtFontSize.Text = Math.Round(Value, 2)
            Exit Sub
        Catch
            txtFontSize.Text = Val(Value)
        End Try
    End Sub
End Class
