''' <summary>
''' Lets a form be dragged by code and pulls it back inside the monitor layout. StartMove hands a
''' mouse press to Windows as a title-bar grab, so the system moves the window until the button is
''' released. EnsureVisible clamps the form's top edge, then its horizontal position, then its
''' bottom edge. LeftMost and RightMost supply the horizontal span of all screens, and any exception
''' during clamping is swallowed.
''' </summary>
Public Class clsFormSubs
    ' for window moving
    Private Declare Function ReleaseCapture Lib "user32" () As Integer

    Private Declare Function SendMessageBynum Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Private Const HTCAPTION As Integer = 2
    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const WM_NCRBUTTONDOWN As Integer = &HA4
    Private Const WM_NCMBUTTONDOWN As Integer = &HA7

    Public Sub New()

    End Sub

    Public Sub StartMove(ByVal F As Form)
      ' Capture is released first so the control that took the mouse-down no longer holds the
      ' mouse and the system drag can begin.
      ReleaseCapture()
      SendMessageBynum(F.Handle.ToInt32, WM_NCLBUTTONDOWN, HTCAPTION, 0)
    End Sub

    Public Function LeftMost(ByVal F As Form) As Integer
        ' Starting at 0 caps the result at 0 or below; screens at -1280 and 0 give -1280.
        Dim z As Integer = 0
        For Each scr As Screen In Screen.AllScreens
            If scr.Bounds.Left < z Then
                z = scr.Bounds.Left
            End If
        Next
        Return z
    End Function

    Public Function RightMost(ByVal F As Form) As Integer
        ' Starting at 0 makes the result at least 0.
        Dim z As Integer = 0
        For Each scr As Screen In Screen.AllScreens
            If scr.Bounds.Right > z Then
                z = scr.Bounds.Right
            End If
        Next
        Return z
    End Function

    Public Function MaxWidth(ByVal F As Form) As Integer
        Dim z As Integer = 0
        For Each scr As Screen In Screen.AllScreens
            z += scr.Bounds.Width
        Next
        Return z
    End Function

    ' Replace generic location crash protection with application specific.
    Public Sub EnsureVisible(ByVal F As Form)
        Try
            ' The top may sit up to 3 pixels above the form's current screen.
            If F.Top < Screen.FromControl(F).Bounds.Top - 3 Then F.Top = Screen.FromControl(F).Bounds.Top - 3

            If Screen.AllScreens.Length > 1 Then
                Dim leftEdge As Integer = LeftMost(F)
                ' The right limit is the right edge of the rightmost monitor, so 1920 for
                ' the two monitors above.
                Dim totalWidth As Integer = RightMost(F) - leftEdge
                ' With screens spanning -1280 to 1920, a 400-wide form at Left 1700 overruns 1920,
                ' so Left becomes 1520.
                If F.Left < leftEdge Then
                    F.Left = leftEdge
                ElseIf F.Left + F.Width > leftEdge + totalWidth Then
                    F.Left = leftEdge + totalWidth - F.Width
                End If
            Else
                ' With one monitor, the primary screen is assumed to start at x 0.
                If F.Left > Screen.PrimaryScreen.Bounds.Width - F.Width Then
                    F.Left = Screen.PrimaryScreen.Bounds.Width - F.Width
                ElseIf F.Left < 0 Then
                    F.Left = 0
                End If
            End If
            ' Screen.FromControl is queried again after the horizontal move, so the bottom limit
            ' comes from the screen the form is now on.
            If F.Top > Screen.FromControl(F).Bounds.Bottom - F.Height Then
                F.Top = Screen.FromControl(F).Bounds.Bottom - F.Height
            End If
        Catch ex As Exception
            ' intentionally ignore errors
        End Try
    End Sub

End Class
