' Reads the installed font family names and applies fonts and accessible names across form
' controls. clsFonts loads the names once in its constructor and then copies them into any combo
' box or list box collection passed to it. clsFormFont pushes a chosen font onto a form or a tree
' of controls, depending on the "OverrideFormFont" setting or a Force flag. It also builds a font
' menu and keeps exactly one of its items ticked.
Imports Microsoft.VisualBasic.Interaction
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports LibLorbetoControls
Imports LibLorbetoWin.Globals

Public Class clsFonts
    Private myItems() As Object
    ''' <summary>
    ''' This combo box is filled in parallel with myItems.
    ''' </summary>
    Private cmbFonts As New ComboBox
    Private mvarFontCount As Integer

    Public Sub New()
        FillFonts()
    End Sub

    Public ReadOnly Property Fontcount As Integer
        Get
            Fontcount = mvarFontCount
        End Get
    End Property

    Default Public ReadOnly Property FontName(ByVal Index As Integer) As String
        Get
            ' There is no bounds check, so an index outside 0 to Fontcount - 1 throws.
            FontName = myItems(Index)
        End Get

    End Property

    Private Sub FillFonts()
        Dim iCount As Integer
        Dim FontFam As FontFamily
        Try
            ' The array is sized to the family count before the loop, so every family name gets
            ' its own slot.
            ReDim myItems(FontFamily.Families.Length - 1)

            mvarFontCount = FontFamily.Families.Length
            iCount = 0
            cmbFonts.SuspendLayout()
            cmbFonts.Items.Clear()
            For Each FontFam In FontFamily.Families
                cmbFonts.Items.Add(FontFam.Name)
                myItems(iCount) = FontFam.Name
                iCount = iCount + 1
            Next
            cmbFonts.ResumeLayout()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Public Sub FillCombo(ByRef FontComboItems As ComboBox.ObjectCollection)
        Try
            If myItems.Length = 0 Then
                FillFonts()
            End If
            ' Clears the target collection first, so repeated calls replace the list instead of
            ' appending to it.
            FontComboItems.Clear()
            FontComboItems.AddRange(myItems)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Public Sub FillListbox(ByRef ListBoxItems As ListBox.ObjectCollection)
        Try
            If myItems.Length = 0 Then
                FillFonts()
            End If
            ListBoxItems.Clear()
            ListBoxItems.AddRange(myItems)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

End Class

Public Class clsFormFont
    Dim FormFontName As String = ""
    Private FormFont As Font

    Private FontArr() As String = {"Arial Unicode MS", "MS Sans Serif", "Tahoma", "Windows Default"}

    Public Sub SetFormFont(ByVal MainForm As Form, ByVal Font As Font)
        SetFormFont(MainForm, Font, False)
    End Sub
    Public Sub SetFormFont(ByVal MainForm As Form, ByVal Font As Font, ByVal Force As Boolean)
        Try
            ' The form's font changes only when Force is True or the "OverrideFormFont" setting is
            ' True. Accessible names are set on every pass regardless.
            If Force = True Or cSettings.sGet("OverrideFormFont", False) = True Then
                MainForm.Font = Font
            End If
            For Each cntrl As Control In MainForm.Controls
                SetControlAccessibilityName(cntrl)
                If Force = True Or cSettings.sGet("OverrideFormFont", False) = True Then
                    If TypeOf (cntrl) Is MenuStrip Then
                        ' Menu strips get cUIFont.UIFont rather than the font passed in.
                        cntrl.Font = cUIFont.UIFont
                    End If
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub SetControlFont(ByRef Parent As Control, ByVal NewFont As Font)
        Try
            ' A RichTextBox keeps its own font, but its child controls are still visited.
            If TypeOf (Parent) Is RichTextBox Then
            Else
                Parent.Font = NewFont
            End If
            For Each cntrl As Control In Parent.Controls
                ' Each child has its own Try, so one failing control does not stop its siblings
                ' from being updated.
                Try
                    SetControlFont(cntrl, NewFont)
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub SetControlAccessibilityName(ByRef Parent As Control)
        Dim CtrlName As String
        Try
            CtrlName = Parent.Name
            If CtrlName.StartsWith("txt") Then
                ' Fills only an empty AccessibleName, and every "txt" in the name is removed. For
                ' example, "txtSurname" becomes "Surname".
                If Parent.AccessibleName = "" Then Parent.AccessibleName = Replace(CtrlName, "txt", "")
            End If
            For Each cntrl As Control In Parent.Controls
                Try
                    SetControlAccessibilityName(cntrl)
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    Public Sub FillFontMenu(ByRef mnuParent As ToolStripMenuItem)
        Dim ix As Integer
        Dim mnuSub As ToolStripMenuItem
        Try
            ' The last entry is rewritten to show the default UI font name and size, for example
            ' "Windows Default (X, 9)". FontArr is changed in place, so later calls reuse that
            ' text.
            FontArr(FontArr.Length - 1) = "Windows Default (" & cUIFont.DefaultUIFont.Name & ", " & cUIFont.DefaultUIFont.Size & ")"
        Catch ex As Exception

        End Try
        mnuParent.DropDownItems.Clear()
        Try
            For ix = 0 To FontArr.Length - 1
                mnuSub = New ToolStripMenuItem
                mnuSub.Text = FontArr(ix)
                mnuSub.Tag = FontArr(ix)
                ' The entry whose text equals FormFontName is ticked.
                If mnuSub.Text = FormFontName Then mnuSub.Checked = True
                mnuParent.DropDownItems.Add(mnuSub)
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub TickCurrentFont(ByRef mnuParent As ToolStripMenuItem)
        Dim mnuSub As ToolStripMenuItem
        Dim NotFound As Boolean = True
        Try
            For ix As Integer = 0 To mnuParent.DropDownItems.Count - 1
                mnuSub = mnuParent.DropDownItems(ix)
                ' Ticks the item whose text equals FormFontName and unticks all the others.
                If mnuSub.Text = FormFontName Then
                    mnuSub.Checked = True
                    NotFound = False
                Else
                    mnuSub.Checked = False
                End If
            Next
            If NotFound Then
                ' When no item matches, the last item, the Windows Default entry, is ticked
                ' instead.
                mnuSub = mnuParent.DropDownItems(mnuParent.DropDownItems.Count - 1)
                mnuSub.Checked = True
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

End Class
