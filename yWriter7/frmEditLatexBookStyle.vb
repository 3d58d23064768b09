' Lets the user pick, edit and save named LaTeX book styles, each holding a document class line
' and a style header. Filling the combo reloads cBookStyles from the styles file and lists each
' key. Picking a key runs DataToForm, which shows that style's fields. Saving stores the fields
' under the combo's text and writes the whole collection back. SuppressChange keeps selection
' events from reloading the fields while the list is being filled.
Imports LibLorbetoWin.Globals
Imports LibYW7

Public Class frmEditLatexBookStyle
    ''' <summary>
    ''' Starts True so selection events raised while Load fills the combo are ignored until Load
    ''' clears it.
    ''' </summary>
    Private SuppressChange As Boolean = True

    Private Sub frmEditLatexBookStyle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        StandardFormSetup(Me, "LatexBookStyles")
        Call FillCombo()
        SuppressChange = False
    End Sub

    Private Sub cmdDefaultClass_Click(sender As Object, e As EventArgs) Handles cmdDefaultClass.Click
        txtDocumentClass.Text = "\documentclass[11pt,openany,twoside,extrafontsizes,final]{memoir}"
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' With an empty name nothing is stored.
        If cmbLatexBookStyles.Text.Length > 0 Then
            Call FormToData()
        End If
    End Sub

    Private Sub cmbLatexBookStyles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLatexBookStyles.SelectedIndexChanged
        If SuppressChange Then
            Return
        End If

        Dim Key As String
        Key = cmbLatexBookStyles.Text
        Call DataToForm(Key)
    End Sub

    Private Sub FillCombo()
        Dim sKey As String
        ' Keeps the current name so it can be restored after the list is rebuilt; with no name,
        ' the first style is selected instead.
        sKey = cmbLatexBookStyles.Text

        cmbLatexBookStyles.Items.Clear()
        cBookStyles.Load(LATEXBOOKSTYLES_FILE)
        For Each oSubType As clsLatexBookStyle In cBookStyles
            cmbLatexBookStyles.Items.Add(oSubType.Key)
        Next
        If cmbLatexBookStyles.Items.Count > 0 Then
            If sKey.Length > 0 Then
                cmbLatexBookStyles.Text = sKey
            Else
                cmbLatexBookStyles.SelectedIndex = 0
            End If

        End If
    End Sub

    Private Sub FormToData()
        Dim oNew As New clsLatexBookStyle
        oNew.StyleHeader = rtbStyle.Text
        oNew.ClassString = txtDocumentClass.Text
        ' Removing then adding replaces any style with the same name, so each name appears once.
        cBookStyles.Remove(cmbLatexBookStyles.Text)
        cBookStyles.Add(oNew, cmbLatexBookStyles.Text)
        If cmbLatexBookStyles.FindStringExact(cmbLatexBookStyles.Text) < 0 Then
            cmbLatexBookStyles.Items.Add(cmbLatexBookStyles.Text)
        End If
        cBookStyles.Save(LATEXBOOKSTYLES_FILE)
    End Sub

    Public Sub DataToForm(Key As String)
        Dim bWasSuppressed As Boolean = SuppressChange
        ' Setting Text and refilling would raise the selection handler, which calls DataToForm
        ' again; Finally restores the earlier flag even if loading fails.
        SuppressChange = True
        Try
            cmbLatexBookStyles.Text = Key
            Call FillCombo()
        Finally
            SuppressChange = bWasSuppressed
        End Try
        Dim oNew As clsLatexBookStyle
        oNew = cBookStyles.ByKey(Key)
        ' An unknown name shows a new style object's values.
        If oNew Is Nothing Then
            oNew = New clsLatexBookStyle
        End If

        txtDocumentClass.Text = oNew.ClassString
        rtbStyle.Text = oNew.StyleHeader

    End Sub

    Private Sub cmdDefaultStyle_Click(sender As Object, e As EventArgs) Handles cmdDefaultStyle.Click
        rtbStyle.Text = My.Resources.LatexDefaultStyle
    End Sub
End Class
