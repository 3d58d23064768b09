' Wraps a frmWindow form so callers work with a titled list window without touching the form
' directly. The constructor creates the form, exposes its list through List1, applies a bold
' 12-point Segoe UI font and sets 95% opacity. Row, redraw and show/hide calls are passed to the
' form: font and redraw failures are swallowed, while AddRow errors reach the caller.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports LibLorbetoControls.CustomControls
Imports Microsoft.VisualBasic

Public Class clsWindow

    Public fWin As frmWindow
    Public Property List1 As SJList

    Public Sub New(Title As String)
        fWin = New frmWindow(Title)

        ' List1 is the form's own list, so fonts set through fWin.List1 also show through List1.
        List1 = fWin.List1
        Const FONT_SIZE As Integer = 12
        SetFont("Segoe UI", FONT_SIZE)

        fWin.Opacity = 0.95
    End Sub

    Public Sub SetFont(FontName As String, Fontsize As Single)

        Try
            fWin.List1.Font = New Font(FontName, Fontsize, FontStyle.Bold)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Redraw()

        Try
            fWin.DrawGrid()
        Catch ex As Exception
        End Try

    End Sub

    Public Sub AddRow(R As clsRow)
        Try
            fWin.AddRow(R)
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Public Sub DeleteRow(RowNum As Integer)
        fWin.DeleteRow(RowNum)

    End Sub

    Public Sub Show()
        fWin.ShowAndRestore()

    End Sub

    Public Sub Hide()
        fWin.SaveAndHide()
    End Sub

    Public Sub SaveAndHide()
        fWin.SaveAndHide()
    End Sub

    Public Sub Clear()

    End Sub

    Public Sub HideVisible()
        ' Unlike Hide, this only clears Visible and skips the form's SaveAndHide step.
        If fWin.Visible Then fWin.Visible = False

    End Sub

End Class
