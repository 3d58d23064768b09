' Shows two global records of one kind (character, location or item) side by side as panels A and
' B, and lets the user make either one the parent of the other, clear that link, or save edited
' Bio, Desc and Notes text. The view combo reloads the shared cGlobalRecords collection from
' GLOBALRECORDS_FILE and refills both record combos with the same record objects. SuppressChange
' keeps the record-combo handlers from reacting to combo changes the code makes itself. ShownA and
' ShownB hold the records each panel displays, so a rejected duplicate pick can be undone. Every
' edit writes the whole collection back to the file at once.
Imports LibLorbeto
Imports LibYW7
Imports LibLorbetoWin

Public Class frmEditGlobalRecords

    ''' <summary>
    ''' Starts True so that selection events raised while the form is built are ignored until Load
    ''' clears it.
    ''' </summary>
    Private SuppressChange As Boolean = True

    Private ShowWhat As eRecord_Static
    Private ShownA As clsGlobalRecord
    Private ShownB As clsGlobalRecord

    Private Sub frmEditGlobalRecords_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LibLorbetoWin.Globals.modGlobals.StandardFormSetup(Me, "GlobalRecords", LibLorbetoWin.Globals.modGlobals.CurrentTheme)
        SuppressChange = False
        ' SelectedIndex starts at -1, so setting 0 raises SelectedIndexChanged, which does the
        ' first load and fill with the Character view.
        cmbViewWhat.SelectedIndex = 0
    End Sub

    Private Sub cmbViewWhat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbViewWhat.SelectedIndexChanged
        ' Reloading on every view switch means the panels and combos always reflect the file's
        ' contents.
        cGlobalRecords.Load(GLOBALRECORDS_FILE)
        ' Index 1 maps to Location and 2 to Item; 0, or any other index, falls through to
        ' Character.
        If cmbViewWhat.SelectedIndex = 1 Then
            ShowWhat = eRecord_Static.Location
        ElseIf cmbViewWhat.SelectedIndex = 2 Then
            ShowWhat = eRecord_Static.Item
        Else
            ShowWhat = eRecord_Static.Character
        End If
        ' Blank records empty both panels and replace ShownA and ShownB, so nothing from the
        ' previous kind stays on screen.
        DataBToForm(New clsGlobalRecord)
        DataAToForm(New clsGlobalRecord)
        FillCombos()
    End Sub
    Private Sub FillCombos()
        ' Clearing and adding items can change the selection; the flag stops the record handlers
        ' from running for those changes.
        SuppressChange = True
        cmbRecordA.Items.Clear()
        cmbRecordB.Items.Clear()
        cmbRecordA.DisplayMember = "DisplayMember"
        cmbRecordB.DisplayMember = "DisplayMember"
        ' The same instance goes into both combos, so a change made through either side alters the
        ' one record in cGlobalRecords.
        For Each cGC As clsGlobalRecord In cGlobalRecords
            If cGC.OwnerType = ShowWhat Then
                cmbRecordA.Items.Add(cGC)
                cmbRecordB.Items.Add(cGC)
            End If
        Next
        SuppressChange = False
    End Sub

    Private Sub cmbRecordB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRecordB.SelectedIndexChanged
        If SuppressChange Then Exit Sub

        Dim cGC As clsGlobalRecord
        cGC = TryCast(cmbRecordB.SelectedItem, clsGlobalRecord)
        If IsNothing(cGC) Then Exit Sub

        ' On a duplicate the combo goes back to the record the B panel still shows.
        If cGC.Equals(cmbRecordA.SelectedItem) Then
            MsgBox("You can't select the same record on both sides", MsgBoxStyle.OkOnly)
            SuppressChange = True
            ' Resetting under suppression keeps this handler from running again for its own
            ' change.
            cmbRecordB.SelectedIndex = cmbRecordB.Items.IndexOf(ShownB)
            SuppressChange = False
            Exit Sub
        End If
        DataBToForm(cGC)
    End Sub
    Private Sub DataBToForm(cGC As clsGlobalRecord)
        ' Set before the labels are filled, so a later duplicate rejection restores the combo to
        ' this record.
        ShownB = cGC
        lblAKAB.Text = cGC.AKA
        lblFullNameB.Text = cGC.FullTitle
        lblNameB.Text = cGC.ShortName
        lblProjectB.Text = cGC.ProjectTitle
        rtbBioB.Text = cGC.Bio
        rtbDescB.Text = cGC.Desc
        rtbNotesB.Text = cGC.Notes
        lblParentB.Text = cGC.ParentKey
        ' CStr on an enum value yields its number, e.g. "1", not the member name.
        lblRecTypeB.Text = CStr(cGC.OwnerType)
    End Sub

    Private Sub cmbRecordA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRecordA.SelectedIndexChanged
        If SuppressChange Then Exit Sub

        Dim cGC As clsGlobalRecord
        cGC = TryCast(cmbRecordA.SelectedItem, clsGlobalRecord)
        If IsNothing(cGC) Then Exit Sub

        If cGC.Equals(cmbRecordB.SelectedItem) Then
            MsgBox("You can't select the same record on both sides", MsgBoxStyle.OkOnly)
            SuppressChange = True
            ' Mirrors the B-side rejection: the combo goes back to ShownA without the handler
            ' running again.
            cmbRecordA.SelectedIndex = cmbRecordA.Items.IndexOf(ShownA)
            SuppressChange = False
            Exit Sub
        End If
        DataAToForm(cGC)
    End Sub
    Private Sub DataAToForm(cGC As clsGlobalRecord)
        ShownA = cGC
        lblAKAA.Text = cGC.AKA
        lblFullNameA.Text = cGC.FullTitle
        lblNameA.Text = cGC.ShortName
        lblRecTypeA.Text = CStr(cGC.OwnerType)
        lblProjectA.Text = cGC.ProjectTitle
        rtbBioA.Text = cGC.Bio
        rtbDescA.Text = cGC.Desc
        rtbNotesA.Text = cGC.Notes
        lblParentA.Text = cGC.ParentKey
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        MsgBox("All global records are COPIES of those from your project(s). Changing things here does not alter the original." + vbNewLine +
               "However, when viewing a character/item/location record in your project, the 'global' tabs will show details from the *primary* record " + vbNewLine +
               "you nominated on this form. Therefore, for each record you should define a primary that all your projects will use.", MsgBoxStyle.OkOnly)
    End Sub

    Private Sub optMakeBPrimary_CheckedChanged(sender As Object, e As EventArgs)
        If SuppressChange Then Exit Sub
    End Sub

    Private Sub optMakeAPrimary_CheckedChanged(sender As Object, e As EventArgs)
        If SuppressChange Then Exit Sub
    End Sub

    ''' <summary>
    ''' Both sides must hold a selection; otherwise nothing changes and nothing is saved.
    ''' </summary>
    Private Sub cmdMakeAChildOfB_Click(sender As Object, e As EventArgs) Handles cmdMakeAChildOfB.Click

        Dim cRecordB As clsGlobalRecord = TryCast(cmbRecordB.SelectedItem, clsGlobalRecord)
        Dim cRecordA As clsGlobalRecord = TryCast(cmbRecordA.SelectedItem, clsGlobalRecord)

        If IsNothing(cRecordB) Then Exit Sub
        If IsNothing(cRecordA) Then Exit Sub

        cRecordA.ParentKey = cRecordB.Key
        ' Only the parent label is updated, because the rest of panel A is unaffected by the new
        ' link.
        lblParentA.Text = cRecordB.Key

        cGlobalRecords.Save(GLOBALRECORDS_FILE)
    End Sub

    Private Sub cmdUnlink_Click(sender As Object, e As EventArgs) Handles cmdUnlink.Click

        Dim cRecordB As clsGlobalRecord = TryCast(cmbRecordB.SelectedItem, clsGlobalRecord)
        Dim cRecordA As clsGlobalRecord = TryCast(cmbRecordA.SelectedItem, clsGlobalRecord)

        If IsNothing(cRecordB) Then Exit Sub
        If IsNothing(cRecordA) Then Exit Sub

        ' Both ParentKeys are cleared whichever side was the child, so any link between the pair
        ' is removed either way.
        cRecordB.ParentKey = ""
        cRecordA.ParentKey = ""
        lblParentA.Text = ""
        lblParentB.Text = ""

        cGlobalRecords.Save(GLOBALRECORDS_FILE)
    End Sub

    Private Sub cmdMakeBChildOfA_Click(sender As Object, e As EventArgs) Handles cmdMakeBChildOfA.Click

        Dim cRecordB As clsGlobalRecord = TryCast(cmbRecordB.SelectedItem, clsGlobalRecord)
        Dim cRecordA As clsGlobalRecord = TryCast(cmbRecordA.SelectedItem, clsGlobalRecord)

        If IsNothing(cRecordB) Then Exit Sub
        If IsNothing(cRecordA) Then Exit Sub

        cRecordB.ParentKey = cRecordA.Key
        lblParentB.Text = cRecordA.Key

        cGlobalRecords.Save(GLOBALRECORDS_FILE)
    End Sub

    ''' <summary>
    ''' Only Bio, Desc and Notes are copied back, as the other fields appear in labels that cannot
    ''' be edited. Each side is written only if selected, and the file is saved even when neither
    ''' is.
    ''' </summary>
    Private Sub cmdSaveFields_Click(sender As Object, e As EventArgs) Handles cmdSaveFields.Click
        Dim cRecordB As clsGlobalRecord = TryCast(cmbRecordB.SelectedItem, clsGlobalRecord)
        Dim cRecordA As clsGlobalRecord = TryCast(cmbRecordA.SelectedItem, clsGlobalRecord)

        If Not IsNothing(cRecordB) Then
            cRecordB.Bio = rtbBioB.Text
            cRecordB.Desc = rtbDescB.Text
            cRecordB.Notes = rtbNotesB.Text
        End If
        If Not IsNothing(cRecordA) Then
            cRecordA.Bio = rtbBioA.Text
            cRecordA.Desc = rtbDescA.Text
            cRecordA.Notes = rtbNotesA.Text
        End If
        cGlobalRecords.Save(GLOBALRECORDS_FILE)
    End Sub
End Class
