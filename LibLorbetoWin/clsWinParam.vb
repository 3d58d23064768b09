''' <summary>
''' Captures a form's width and height, window state and location as they are when created.
''' </summary>
Public Class clsWinParam
    Property WindowSize As Size
    Property WindowState As FormWindowState
    Property WindowLoc As Point

    Sub New(F As System.Windows.Forms.Form)
        Me.WindowSize = New Size(F.Width, F.Height)
        Me.WindowState = F.WindowState
        Me.WindowLoc = F.Location
    End Sub
End Class
