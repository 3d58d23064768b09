' Keeps a list of look-for and replace-with word pairs, each with an enabled flag, in
' colSubstitutes and shows them in the ListSubs list view. Each add, remove or edit changes
' colSubstitutes first, then FillList rebuilds the whole view from it, so the collection is what
' counts. The constructor passes XML text to CreateFromXML before the first fill. cmdApply sets
' DialogResult to OK and hides the form rather than closing it.
Imports LibLorbetoWin.MelroRen
Imports LibLorbeto

Public Class frmSubstitutions

    Dim colSubstitutes As New clsCollection(Of clsWordPair)

    Public Function DataAsXML() As String

        Return ""

    End Function

    Public Function CreateFromXML(strXML As String) As Boolean

        Return True

    End Function


    Public Sub New(strXML As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        CreateFromXML(strXML)
        FillList()

    End Sub


    Private Sub FillList()

        ListSubs.Items.Clear()

        ' Each pair becomes one row, with the original word as the item text, the new word as its
        ' first subitem and the check box taken from Enabled.
        For Each subpair As clsWordPair In colSubstitutes
            With ListSubs.Items.Add(subpair.OriginalWord)
                .SubItems.Add(subpair.NewWord)
                .Checked = subpair.Enabled
            End With
        Next

    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        Dim NewSub As New frmSubstitute
        If NewSub.ShowDialog = DialogResult.OK Then AddSub(NewSub.txtLookfor.Text, NewSub.txtReplaceWith.Text)
    End Sub

    Private Sub AddSub(Lookfor As String, replacewith As String)

        Dim subpair As clsWordPair

        ' Sub should not already exist
        For Each subpair In colSubstitutes
            If subpair.OriginalWord = Lookfor Then
                MsgBox("'Look for' term is already present.")
                Exit Sub
            End If
        Next

        ' New pairs start enabled and go at the end of the collection, so they appear last in the
        ' list.
        subpair = New clsWordPair
        subpair.OriginalWord = Lookfor
        subpair.NewWord = replacewith
        subpair.Enabled = True
        colSubstitutes.Add(subpair)
        FillList()

    End Sub

    Private Sub cmdRemove_Click(sender As Object, e As EventArgs) Handles cmdRemove.Click

        For Each li As ListViewItem In ListSubs.SelectedItems
            ' The loop runs backward from Count to 1, so removing an item does not shift the
            ' indexes still to be visited; every pair whose original word matches the selected
            ' row's text is dropped.
            For n = colSubstitutes.Count To 1 Step -1
                If colSubstitutes(n).OriginalWord = li.Text Then colSubstitutes.Remove(n)
            Next
        Next
        FillList()

    End Sub

    Private Sub cmdPromote_Click(sender As Object, e As EventArgs) Handles cmdPromote.Click
    End Sub

    Private Sub cmdDemote_Click(sender As Object, e As EventArgs) Handles cmdDemote.Click
    End Sub

    Private Sub ListSubs_DoubleClick(sender As Object, e As EventArgs) Handles ListSubs.DoubleClick

        Dim li As ListViewItem = ListSubs.FocusedItem

        If li Is Nothing Then Exit Sub

        ' The dialog opens with the focused row's values, and on OK only the first pair whose
        ' original word matches that row's text is changed, keeping its enabled flag.
        With New frmSubstitute
            .txtLookfor.Text = li.Text
            .txtReplaceWith.Text = li.SubItems(1).Text
            If .ShowDialog = DialogResult.OK Then
                For Each subpair As clsWordPair In colSubstitutes
                    If subpair.OriginalWord = li.Text Then
                        subpair.OriginalWord = .txtLookfor.Text
                        subpair.NewWord = .txtReplaceWith.Text
                        Exit For
                    End If
                Next
                FillList()
            End If
        End With
    End Sub

    Private Sub cmdExport_Click(sender As Object, e As EventArgs) Handles cmdExport.Click
    End Sub

    Private Sub cmdImport_Click(sender As Object, e As EventArgs) Handles cmdImport.Click
    End Sub

    Private Sub cmdApply_Click(sender As Object, e As EventArgs) Handles cmdApply.Click
        ' Hiding the form keeps it and its collection available to the caller after ShowDialog
        ' returns OK.
        DialogResult = DialogResult.OK
        Hide()
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
    End Sub

    Private Sub ListSubs_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles ListSubs.ItemCheck
    End Sub

    Private Sub frmSubstitutions_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub ListSubs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListSubs.SelectedIndexChanged

    End Sub
End Class
