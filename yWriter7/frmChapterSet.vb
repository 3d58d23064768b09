' Lets the user build named chapter sets by dragging chapters between an include list (lstExport)
' and an exclude list (lstDoNotExport). colExpIDs holds the IDs to include. The drop handlers
' change it, and FillLists then redraws both lists in project chapter order. A set is stored on
' the project as a semicolon-joined ID string, either by SaveSet or when the combo switches away
' from the loaded set. SuppressUpdate stays True until FillCombo ends, so filling the combo does
' not run the selection handler.
Imports LibLorbeto
Imports LibYW7
Imports LibLorbetoWin.Globals

Public Class frmChapterSet
    ''' <summary>
    ''' Starts True so the selection handler ignores combo changes until FillCombo has filled the
    ''' combo once.
    ''' </summary>
    Private SuppressUpdate As Boolean = True
    ''' <summary>
    ''' Keyed by the ID's string form, so string IDs from drag data can be checked and removed
    ''' directly; left empty, Load fills it with every chapter.
    ''' </summary>
    Private colExpIDs As New clsCollection(Of Integer)
    Private cProject As clsProject
    ''' <summary>
    ''' Name of the set currently shown; empty when no set was loaded.
    ''' </summary>
    Private LoadedChidName As String = ""
    Sub New(ByVal Project As clsProject)
        InitializeComponent()
        cProject = Project
    End Sub
    Sub New(ByVal Project As clsProject, ByVal ChapterSet As String)
        InitializeComponent()
        cProject = Project
        ' An unknown name leaves colExpIDs empty, so Load falls back to including every chapter.
        If Project.colChapterSets.ContainsKey(ChapterSet) Then
            LoadedChidName = ChapterSet
            colExpIDs = cProject.SelectedChapterIDsInOrder(Project.ChapterSet(ChapterSet).ChIDString, False)

        End If
    End Sub
    Private Sub frmChapterSet_Load(sender As Object, e As EventArgs) Handles Me.Load
        StandardFormSetup(Me)
        ' A set with no chapters also lands here and starts with all chapters included.
        If colExpIDs.Count = 0 Then
            GetAllChapters()
        End If

        FillCombo()
        FillLists()
        If LoadedChidName.Length > 0 Then
            cmbChapterSet.Text = LoadedChidName
            Me.Text = LoadedChidName
        End If
    End Sub

    Private Sub GetAllChapters()
        Dim i As Integer
        With cProject
            For i = .Chapters.FirstIndex To .Chapters.LastIndex
                With .Chapters.ByIndex(i)
                    colExpIDs.Add(.ID, .ID.ToString)
                End With
            Next i
        End With
    End Sub
    Private Sub lstExport_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles lstExport.DragDrop
        If e.Effect = DragDropEffects.Move Then
            Dim Data As String = CStr(e.Data.GetData(DataFormats.Text))
            ' The drag string ends with a tab, so "4\t7\t" splits into "4", "7" and "" and the
            ' empty piece is skipped below.
            Dim Items() As String = Split(Data, vbTab)
            For Each item In Items
                If item.Length > 0 Then
                    With cProject
                        If .Chapters.Contains(item) Then
                            If colExpIDs.Contains(item) Then
                            Else
                                ' Appended at the end, so a newly included ID follows the existing
                                ' ones in the saved ID string, whatever its place in the project.
                                colExpIDs.Add(CInt(item), item)
                            End If
                        End If
                    End With
                End If
            Next
            FillLists()
            ' Marks unsaved changes; SaveSet, cmdDelete and FillCombo hide it again.
            lblPending.Visible = True
        End If

    End Sub

    Private Sub StartDrag(ByVal List As ListView)
        Dim lngChId As Integer
        Dim Item As ListViewItem
        Dim Data As String = ""
        For Each Item In List.SelectedItems
            ' Item.Name holds the chapter ID, as set by FillLists.
            lngChId = CInt(Item.Name)
            Data &= CStr(lngChId) & vbTab
        Next Item
        DoDragDrop(New DataObject(DataFormats.StringFormat, CObj(Data)), DragDropEffects.Move)
    End Sub

    Private Sub lstExport_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles lstExport.DragOver
        ' Move is offered only for text data, and both drop handlers act only on Move.
        If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub lstExport_ItemDrag(sender As Object, e As System.Windows.Forms.ItemDragEventArgs) Handles lstExport.ItemDrag
        If e.Button = MouseButtons.Left Then
            StartDrag(lstExport)
        End If
    End Sub

    Private Sub lstDoNotExport_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles lstDoNotExport.DragDrop
        If e.Effect = DragDropEffects.Move Then
            Dim Data As String = CStr(e.Data.GetData(DataFormats.Text))
            Dim Items() As String = Split(Data, vbTab)
            For Each item In Items
                If item.Length > 0 Then
                    With cProject
                        If .Chapters.Contains(item) Then
                            If colExpIDs.Contains(item) Then
                                ' Only included chapters can be removed; other IDs are ignored.
                                colExpIDs.Remove(item)
                            Else
                            End If
                        End If
                    End With
                End If
            Next
            FillLists()
            lblPending.Visible = True
        End If
    End Sub

    Private Sub lstDoNotExport_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles lstDoNotExport.DragOver
        If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub lstDoNotExport_ItemDrag(sender As Object, e As System.Windows.Forms.ItemDragEventArgs) Handles lstDoNotExport.ItemDrag
        If e.Button = MouseButtons.Left Then
            StartDrag(lstDoNotExport)
        End If
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        If cmbChapterSet.Text.Length = 0 Then
            cLang.TransMsgBox("Choose a chapter set first")
            Exit Sub
        End If
        cProject.DeleteChSet(cmbChapterSet.Text)
        lblPending.Visible = False
        ' Reloads the set names after the deletion, which also hides the pending label.
        FillCombo()
    End Sub

    ''' <summary>
    ''' Joins included IDs in collection order; IDs 3, 5 and 9 give "3;5;9". Trim drops the trailing
    ''' separator, and an empty collection gives "".
    ''' </summary>
    Private Function GenerateChIDs() As String

        Dim Result As String = ""

        For Each Item In colExpIDs

            Result &= CStr(Item) & ";"
        Next Item
        Result = Result.Trim(";"c)
        Return Result
    End Function

    Private Sub FillCombo()
        SuppressUpdate = True
        cmbChapterSet.Items.Clear()
        ' Setting Text or SelectedIndex below would raise the selection handler, which the
        ' suppression flag set above blocks.
        For Each [Set] In cProject.colChapterSets
            cmbChapterSet.Items.Add([Set].Name)
        Next [Set]
        lblPending.Visible = False
        If LoadedChidName.Length > 0 Then
            cmbChapterSet.Text = LoadedChidName
        Else
            If cmbChapterSet.Items.Count > 0 Then
                cmbChapterSet.SelectedIndex = 0
            Else
                cmbChapterSet.Text = ""
                ' With no sets stored yet, nothing is saved, so the pending label is shown.
                lblPending.Visible = True
            End If
        End If

        SuppressUpdate = False
    End Sub

    Private Sub FillLists()

        Try
            Dim i As Integer
            Dim lstItem As ListViewItem
            Dim strTitle As String
            With cProject
                lstExport.Items.Clear()
                lstDoNotExport.Items.Clear()
                ' Both lists follow project chapter order, whatever the order of IDs in colExpIDs.
                For i = .Chapters.FirstIndex To .Chapters.LastIndex
                    With .Chapters.ByIndex(i)
                        strTitle = .Title
                        If colExpIDs.Contains(.ID) Then
                            lstItem = lstExport.Items.Add(strTitle)
                        Else
                            lstItem = lstDoNotExport.Items.Add(strTitle)
                        End If
                        lstItem.Name = .ID.ToString
                    End With
                Next i
            End With

            UpdateIncludeString()
        Catch ex As Exception
            ' Errors are logged and not rethrown, so the lists may be left partly filled.
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)

        End Try
    End Sub

    Private Sub UpdateIncludeString()
        Dim strResult As String = "[Include=" & cProject.FileWithPath & " CHID=" & GenerateChIDs() & "]"
    End Sub

    Private Sub frmChapterSet_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Closing always reports OK to the caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        SaveSet()
    End Sub

    Private Sub cmbChapterSet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbChapterSet.SelectedIndexChanged
        ' Sets the flag for the duration so changes made inside this handler do not reenter it.
        If SuppressUpdate Then Exit Sub
        SuppressUpdate = True
        Try
            ' Writes the current inclusions back under the previously loaded name before
            ' switching, so changes are not lost; a name not yet stored is not saved here.
            If cProject.colChapterSets.ContainsKey(LoadedChidName.Trim) Then
                cProject.ChapterSet(LoadedChidName.Trim) = New clsChIDSet(LoadedChidName.Trim, GenerateChIDs)
                cProject.RequestSave()
            End If
            lblPending.Visible = False
            LoadedChidName = cmbChapterSet.Text
            Me.Text = LoadedChidName.Trim
            If cProject.colChapterSets.ContainsKey(LoadedChidName) Then
                ' Loads the chosen set's IDs in project order, replacing the old collection.
                colExpIDs = cProject.SelectedChapterIDsInOrder(cProject.ChapterSet(LoadedChidName).ReadOnlyChidList, False)
                FillLists()
            Else
                MsgBox("Unknown chapter set: " & LoadedChidName)
                ' For an unknown name, every chapter is included.
                GetAllChapters()
                FillLists()
            End If

        Catch ex As Exception

        End Try
        SuppressUpdate = False
    End Sub

    Private Sub SaveSet()
        If cmbChapterSet.Text.Trim.Length = 0 Then
            MsgBox("Please supply a name for the set first")
            Exit Sub
        End If
        Me.Text = cmbChapterSet.Text.Trim
        ' Storing under a name creates the set or overwrites an existing one of that name.
        cProject.ChapterSet(cmbChapterSet.Text.Trim) = New clsChIDSet(cmbChapterSet.Text.Trim, GenerateChIDs)
        lblPending.Visible = False
        cProject.RequestSave()
    End Sub
End Class
