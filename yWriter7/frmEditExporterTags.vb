' Lets the user keep the project's list of exporter recipe tags in a list box. On load, the
' project's tags are copied into the list. Each add, update or delete edits the list, then
' rebuilds the project's whole tag collection from it and requests a save. Choosing a list entry
' copies it into the text box and into the box's Tag, so the next add replaces that entry.
Imports System.Windows.Forms
Imports LibYW7
Imports LibLorbetoWin.Globals

Public Class frmEditExporterTags
    Private cProject As clsProject

    Public Sub New(P As clsProject)
        InitializeComponent()
        cProject = P
    End Sub

    Private Sub cmdDeleteSelected_Click(sender As Object, e As EventArgs) Handles cmdDeleteSelected.Click
        Try
            ' Walks backward so each removal leaves the indexes still to be checked unchanged.
            For i = Me.ListAllTags.Items.Count - 1 To 0 Step -1
                If Me.ListAllTags.GetSelected(i) Then
                    Me.ListAllTags.Items.RemoveAt(i)
                End If
            Next
            SaveToProject()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdAddUpdate_Click(sender As Object, e As EventArgs) Handles cmdAddUpdate.Click
        Dim NewTag = Me.txtTag.Text
        If NewTag.Trim.Length = 0 Then
            MsgBox("Please supply a tag first")
            Return
        End If
        ' A non-empty Tag means an existing entry is being edited, so it is removed first. If that
        ' text is no longer in the list, the new tag is just added.
        If Me.txtTag.Tag IsNot Nothing Then
            Dim OldTag As String = Me.txtTag.Tag.ToString
            If OldTag.Length > 0 Then
                Dim index As Integer = Me.ListAllTags.FindStringExact(OldTag)
                If index >= 0 Then
                    Me.ListAllTags.Items.RemoveAt(index)
                End If
            End If
        End If
        Me.ListAllTags.Items.Add(NewTag)
        Me.txtTag.Text = ""
        ' Clearing Tag makes the next add a plain insert.
        Me.txtTag.Tag = ""
        SaveToProject()
    End Sub

    Private Sub SaveToProject()
        Try
            ' The project's tags are cleared and re-added in list order, so the list box is the
            ' single source for what gets saved.
            cProject.ClearAllRecipeTags()
            For Each t In Me.ListAllTags.Items
                cProject.AddToAllRecipes(CStr(t))
            Next
            cProject.RequestSave()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmEditExporterTags_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        StandardFormSetup(Me)
        FillTagList()
    End Sub

    Private Sub FillTagList()
        Me.ListAllTags.Items.Clear()
        ' FirstIndex and LastIndex are both inclusive bounds.
        For i = cProject.AllRecipeTags.FirstIndex To cProject.AllRecipeTags.LastIndex
            Me.ListAllTags.Items.Add(cProject.AllRecipeTags(i))
        Next
    End Sub

    Private Sub ListTags_SelectedValueChanged(sender As Object, e As EventArgs)
        Try
            If Me.ListAllTags.SelectedItem IsNot Nothing Then
                Me.txtTag.Text = Me.ListAllTags.SelectedItem.ToString
                Me.txtTag.Tag = Me.ListAllTags.SelectedItem.ToString
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
