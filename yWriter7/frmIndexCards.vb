' Dialog for choosing the index card layout (cards across and down, margin) and font. Load applies
' saved settings or defaults, and only OK writes them back. The cards-per-page label is recomputed
' whenever any of the three numeric boxes changes.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Reflection
Imports LibYW7
Imports LibLorbetoWin
Imports LibLorbeto
Imports LibLorbetoWin.Globals

Public Class frmIndexCards

    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NUDDown.ValueChanged, NUDMargin.ValueChanged
        UpdateCount()
    End Sub

    ''' <summary>
    ''' Saves the values under the same keys Load reads, then hides rather than closes, so the form
    ''' instance and its lists survive.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        cSettings.sSet("IndexCardsAcross", NUDAcross.Value)
        cSettings.sSet("IndexCardsDown", NUDDown.Value)
        cSettings.sSet("IndexCardsMargin", NUDMargin.Value)
        cSettings.sSet("IndexCardsFont", cmbFont.Text)
        cSettings.sSet("IndexCardsFontSize", cmbFontSize.Text)
        Me.DialogResult = DialogResult.OK
        Hide()
    End Sub

    Private Sub NUDAcross_ValueChanged(sender As Object, e As EventArgs) Handles NUDAcross.ValueChanged
        UpdateCount()
    End Sub

    Private Sub frmIndexCards_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = My.Resources.yWriter7ico
        NUDAcross.Value = cSettings.sGet("IndexCardsAcross", 2)
        NUDDown.Value = cSettings.sGet("IndexCardsDown", 3)
        NUDMargin.Value = cSettings.sGet("IndexCardsMargin", 10)
        FillFontCombo()
        cmbFont.Text = (cSettings.sGet("IndexCardsFont", "Times New Roman"))
        cmbFontSize.Text = (cSettings.sGet("IndexCardsFontSize", "10"))
        UpdateCount()
        cFormFont.SetFormFont(Me, cUIFont.UIFont)
    End Sub

    ''' <summary>
    ''' Margin does not enter the count. With the defaults, 2 across by 3 down shows 6.
    ''' </summary>
    Private Sub UpdateCount()
        lblPerPage.Text = CStr(NUDDown.Value * NUDAcross.Value)
    End Sub

    Private Sub FillFontCombo()
        Try
            cmbFontSize.Items.Clear()
            Dim I As Integer
            ' Gives 22 sizes from 6 to 48 in steps of 2, rebuilt on every load.
            For I = 6 To 48 Step 2
                cmbFontSize.Items.Add(I)
            Next
            ' Fonts are filled only when the list is empty, so a reshown dialog keeps its first
            ' list.
            If cmbFont.Items.Count <> 0 Then
                Return
            End If
            cFonts.FillCombo(cmbFont.Items)
        Catch ex As Exception
            ' Failures are logged, and loading carries on.
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

End Class
