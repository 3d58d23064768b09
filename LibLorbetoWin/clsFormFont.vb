' Applies fonts to forms and controls, fills in accessible names for text boxes, and builds and
' ticks a font choice menu. SetFormFont changes fonts only when Force is True or the
' OverrideFormFont setting is on, but it always walks the controls to set accessible names.
' FillFontMenu rebuilds the menu from FontArr. TickCurrentFont later re-checks the entry that
' matches FormFontName, falling back to the last entry.
Imports System.Drawing
Imports System.Windows.Forms
Imports LibLorbetoWin.Globals.modGlobals

Public Class clsFormFont
    Dim FormFontName As String = ""
    Dim FormFont As Font
    ''' <summary>
    ''' The last entry is a placeholder that FillFontMenu rewrites with the default UI font's name
    ''' and size; TickCurrentFont relies on it staying last.
    ''' </summary>
    Dim FontArr As String() = {"Arial Unicode MS", "MS Sans Serif", "Tahoma", "Windows Default"}

    Public Overloads Sub SetFormFont(ByVal MainForm As Form, ByVal Font As Font)
        SetFormFont(MainForm, Font, False)
    End Sub

    Public Overloads Sub SetFormFont(ByVal MainForm As Form, ByVal Font As Font, ByVal Force As Boolean)
        Try
            If Force Or cSettings.sGet("OverrideFormFont", False) Then
                MainForm.Font = Font
            End If
            ' Only MenuStrip controls directly in MainForm.Controls get cUIFont.UIFont, while
            ' SetControlAccessibilityName recurses into every nested control.
            For Each CurControl As Control In MainForm.Controls
                SetControlAccessibilityName(CurControl)
                If Force Or cSettings.sGet("OverrideFormFont", False) Then
                    If TypeOf CurControl Is MenuStrip Then
                        CurControl.Font = cUIFont.UIFont
                    End If
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)

        End Try
    End Sub

    ''' <summary>
    ''' Recursively sets NewFont on Parent and every descendant. A RichTextBox itself keeps its
    ''' font, but its children are still visited. A failure on one child is ignored so that its
    ''' siblings are still processed.
    ''' </summary>
    Public Sub SetControlFont(ByVal Parent As Control, ByVal NewFont As Font)
        Try
            If Not TypeOf Parent Is RichTextBox Then Parent.Font = NewFont
            For Each CurControl As Control In Parent.Controls
                Try
                    SetControlFont(CurControl, NewFont)
                Catch ex As Exception
                End Try
            Next

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub SetControlAccessibilityName(ByRef Parent As Control)
        Dim sName As String
        Try
            sName = Parent.Name
            ' The check is case sensitive, and an AccessibleName that is already set is kept.
            ' Replace removes every occurrence of txt, so txtName becomes Name and txtTotaltxt
            ' becomes Total.
            If sName.StartsWith("txt") Then
                If Parent.AccessibleName = "" Then Parent.AccessibleName = Replace(sName, "txt", "", , , CompareMethod.Binary)
            End If
            For Each CurControl As Control In Parent.Controls
                Try
                    SetControlAccessibilityName(CurControl)
                Catch ex As Exception
                End Try
            Next

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub FillFontMenu(ByRef mnuParent As ToolStripMenuItem)
        Dim i As Integer
        Dim mnuFontItem As ToolStripMenuItem
        Try
            ' For example, a default UI font named Tahoma at size 8.25 gives the label "Windows
            ' Default (Tahoma, 8.25)". If reading the default font fails, the old label stays.
            FontArr(FontArr.Length - 1) = "Windows Default (" & cUIFont.DefaultUIFont.Name & ", " & cUIFont.DefaultUIFont.Size & ")"
        Catch
        End Try
        mnuParent.DropDownItems.Clear()
        Try
            For i = 0 To FontArr.Length - 1
                mnuFontItem = New ToolStripMenuItem()
                mnuFontItem.Text = FontArr(i)
                mnuFontItem.Tag = FontArr(i)
                ' The match is on the whole label text, so FormFontName must equal a FontArr entry
                ' exactly for an item to start checked.
                If mnuFontItem.Text = FormFontName Then
                    mnuFontItem.Checked = True
                End If
                mnuParent.DropDownItems.Add(mnuFontItem)
            Next
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub TickCurrentFont(ByRef mnuParent As ToolStripMenuItem)
        Dim mnuFontItem As Object
        Dim FontIsMissing As Boolean = True
        Dim i As Integer
        Try
            For i = 0 To mnuParent.DropDownItems.Count - 1
                mnuFontItem = mnuParent.DropDownItems.Item(i)
                If CType(mnuFontItem, ToolStripMenuItem).Text = FormFontName Then
                    CType(mnuFontItem, ToolStripMenuItem).Checked = True
                    FontIsMissing = False
                Else
                    CType(mnuFontItem, ToolStripMenuItem).Checked = False
                End If
            Next
            ' When no item matches FormFontName, the last item is checked instead; that is the
            ' Windows Default entry written by FillFontMenu. With an empty menu the index is -1,
            ' and the resulting error is logged.
            If FontIsMissing Then
                mnuFontItem = mnuParent.DropDownItems.Item(mnuParent.DropDownItems.Count - 1)
                CType(mnuFontItem, ToolStripMenuItem).Checked = True
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
End Class
