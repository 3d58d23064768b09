' Caches the names of all installed font families once, at construction, and copies them into
' combo box or list box item collections on request. FillFonts fills both a private ComboBox and
' the myItems array. The fill methods call FillFonts again if the array is empty, then clear the
' target list and add every cached name. Errors are logged through cLog rather than raised.
Imports System.Drawing
Imports System.Windows.Forms
Imports LibLorbetoWin.Globals.modGlobals

Public Class clsFonts
    Private myItems As Object(), cmbFonts As New ComboBox
    Public ReadOnly Property Fontcount As Integer
        Get
            Return mvarFontCount
        End Get
    End Property
    Private mvarFontCount As Integer
    Public Sub New()
        FillFonts()
    End Sub
    Default Public ReadOnly Property FontName(ByVal Index As Integer) As String
        Get
            ' Index runs from 0 to Fontcount - 1; any other value makes the array throw.
            Return myItems(Index)
        End Get
    End Property
    Private Sub FillFonts()
        Dim i As Integer = 0, fi As FontFamily
        Try
            ' Sizing the array to the family count and filling it with counter i keeps the names
            ' in the order FontFamily.Families returns them.
            ReDim myItems(FontFamily.Families.Length - 1)
            mvarFontCount = FontFamily.Families.Length
            cmbFonts.SuspendLayout()
            cmbFonts.Items.Clear()
            For Each fi In FontFamily.Families
                cmbFonts.Items.Add(fi.Name)
                myItems(i) = fi.Name
                i += 1
            Next
            cmbFonts.ResumeLayout()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Public Sub FillCombo(ByRef FontComboItems As ComboBox.ObjectCollection)
        Try
            If myItems.Length = 0 Then FillFonts()
            FontComboItems.Clear()
            FontComboItems.AddRange(myItems)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Public Sub FillListbox(ByRef ListBoxItems As ListBox.ObjectCollection)
        Try
            If myItems.Length = 0 Then FillFonts()
            ListBoxItems.Clear()
            ListBoxItems.AddRange(myItems)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
End Class
