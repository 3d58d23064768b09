''' <summary>
''' Turns every Button and ComboBox placed directly on a form on or off together; other control
''' types keep their state, and errors are logged.
''' </summary>
Public Class clsControls

    Public Sub New()

    End Sub

    Public Sub EnableControls(frm As Form)
        Try
            ' Only frm.Controls is walked, so buttons inside panels or group boxes are not
            ' reached.
            For Each ctl In frm.Controls
                If TypeOf (ctl) Is Button Then DirectCast(ctl, Control).Enabled = True
                If TypeOf (ctl) Is ComboBox Then DirectCast(ctl, ComboBox).Enabled = True
            Next
        Catch ex As Exception
            Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub

    Public Sub DisableControls(frm As Form)
        Try
            For Each ctl In frm.Controls
                If TypeOf (ctl) Is Button Then DirectCast(ctl, Control).Enabled = False
                If TypeOf (ctl) Is ComboBox Then DirectCast(ctl, ComboBox).Enabled = False
            Next
        Catch ex As Exception
            Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub


End Class
