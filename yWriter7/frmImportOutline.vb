' Turns a pasted text outline into a preview tree of chapters, scenes and their descriptions, and
' acts as a modal dialog whose caller reads Cancelled afterward. Each non-blank line must begin
' with [chapter], [scene] or [desc]. Preview rebuilds the tree and the error list from scratch,
' and any edit to the text disables Okay again. So the outline that is accepted is always the one
' last previewed without errors.
Imports LibLorbetoWin.Globals
Imports yWriter7.YWSubs

Public Class frmImportOutline
    Inherits Form

    ''' <summary>
    ''' Set only by an error-free Preview and cleared by any text edit, so Okay cannot accept an
    ''' outline that was never checked.
    ''' </summary>
    Dim DidPreview As Boolean
    ''' <summary>
    ''' Read by the caller after the dialog closes: set by Cancel or by closing the window, and
    ''' cleared only by Okay.
    ''' </summary>
    Public Cancelled As Boolean

    Private Sub txtMain_TextChanged(sender As Object, e As EventArgs) Handles txtMain.TextChanged
        cmdOkay.Enabled = False
        DidPreview = False
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Cancelled = True
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cmdPreview_Click(sender As Object, e As EventArgs) Handles cmdPreview.Click
        Preview()
    End Sub

    Private Sub cmdOkay_Click(sender As Object, e As EventArgs) Handles cmdOkay.Click
        If DidPreview = False Then
            MsgBox("You must preview your outline before applying it to the project")
        Else
            Cancelled = False
            ' DialogResult, not Hide: under Mono, Hide left the other windows disabled.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub Preview()
        Dim FirstChapterHasHappened As Boolean
        Try
            listErrors.Items.Clear()
            TreeView1.Nodes.Clear()
            Dim txt = txtMain.Text
            ' Only text containing neither bracket is rejected here, so text with a single bracket
            ' gets through and bad lines are reported one by one below.
            If txt.Contains("[") = False And txt.Contains("]") = False Then
                MsgBox("Invalid outline. Please see the instructions on the Help tab")
                Exit Sub
            End If
            ' Reducing CRLF to LF lets the split on LF alone handle either line-ending style.
            txt = cText.CRLF2LF(txt)
            Dim lines = Split(txt, vbLf)
            Dim CurrentNode As TreeNode = Nothing
            Dim ProjectNode As TreeNode = TreeView1.Nodes.Add("Project")
            Dim CurrentChapterNode As TreeNode = ProjectNode
            For Each line In lines
                If Not line.Trim = "" Then
                    If line.ToLower.StartsWith("[chapter]") Then
                        ' The prefix test and the Replace both ignore case, so "[Chapter] Arrival"
                        ' becomes a node titled "Arrival". The empty Tag gives a clicked node a
                        ' blank description rather than none.
                        CurrentNode = ProjectNode.Nodes.Add(Replace(line, "[chapter]", "", 1, -1, CompareMethod.Text).Trim)
                        CurrentNode.Tag = ""
                        CurrentChapterNode = CurrentNode
                        FirstChapterHasHappened = True
                    ElseIf line.ToLower.StartsWith("[scene]") Then
                        If Not FirstChapterHasHappened Then
                            listErrors.Items.Add("[scene] appeared before first chapter")
                        Else
                            ' A scene is attached to the most recent chapter node.
                            CurrentNode = CurrentChapterNode.Nodes.Add(Replace(line, "[scene]", "", 1, -1, CompareMethod.Text).Trim)
                            CurrentNode.Tag = ""
                        End If
                    ElseIf line.ToLower.StartsWith("[desc]") Then
                        Try
                            ' Sets the description of the last chapter or scene added, and a later
                            ' [desc] replaces an earlier one. Before any chapter, CurrentNode is
                            ' Nothing, so the exception is caught and logged.
                            CurrentNode.Tag = Replace(line, "[desc]", "", 1, -1, CompareMethod.Text).Trim
                        Catch ex As Exception
                            listErrors.Items.Add("[desc] line appeared before first chapter")
                        End Try
                    Else
                        listErrors.Items.Add("Line does not start with [chapter] or [scene] or [desc]:")
                        listErrors.Items.Add(line)
                    End If
                End If
            Next
            ' Errors leave Okay disabled even though the partial tree is still shown.
            If listErrors.Items.Count > 0 Then
                MsgBox($"{CStr(listErrors.Items.Count)} error(s) in your outline. See the Errors tab for details.")
            Else
                TreeView1.ExpandAll()
                DidPreview = True
                cmdOkay.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub TreeView1_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        Try
            ' The project node has no Tag, so clicking it shows an empty description.
            txtDesc.Text = CStr(e.Node.Tag)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmImportOutline_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only the user closing the window counts as cancelling here, not Okay (which Mono also
        ' reports as UserClosing).
        If e.CloseReason = CloseReason.UserClosing AndAlso DialogResult <> DialogResult.OK Then
            Cancelled = True
        End If
    End Sub

    Private Sub frmImportOutline_Load(sender As Object, e As EventArgs) Handles Me.Load
        StandardSetup(Me)
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged

    End Sub
End Class
