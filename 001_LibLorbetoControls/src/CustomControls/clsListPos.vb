' Records which row of a ListView or SJList has focus and which row sits at the top of the view,
' and puts both back later. The constructor stores the two rows' keys. Restore reselects and
' scrolls by looking those keys up. Keys are stored rather than indices, so the lookup still finds
' a row that has moved. When a key is no longer present, Restore falls back to the first row or to
' the focused row, and clears that stored key.
Namespace CustomControls
Public Class clsListPos

    ''' <summary>
    ''' Name or Key of the row that had focus. A value that no longer matches makes Restore select
    ''' the first row instead.
    ''' </summary>
    Dim SelectedItemKey As String
    Dim TopItemKey As String

#Region "CRUD"
    Sub New(ByVal ListView1 As ListView)
        RememberSelectedItem(ListView1)
    End Sub
    Sub New(ByVal List As SJList)
        RememberSelectedItem(List)
    End Sub

    ''' <summary>
    ''' If rows exist but none has focus, the first row's key stands in for both values. Both keys
    ''' are blanked before the Try, so an exception leaves them empty.
    ''' </summary>
    Private Sub RememberSelectedItem(ByVal List As SJList)
        SelectedItemKey = ""
        TopItemKey = ""
        Try
            If List.Items.Count > 0 Then
                If Not List.FocusedItem Is Nothing Then
                    SelectedItemKey = List.FocusedItem.Name
                    TopItemKey = List.TopItem.Name
                Else
                    SelectedItemKey = List.Row(0).Key
                    TopItemKey = SelectedItemKey
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the SJList overload, a list with no focused item records nothing here, so Restore
    ''' takes its fallback branch. An exception blanks both keys.
    ''' </summary>
    Private Sub RememberSelectedItem(ByVal ListView1 As Windows.Forms.ListView)
        Try
            If ListView1.Items.Count > 0 Then
                If Not ListView1.FocusedItem Is Nothing Then
                    SelectedItemKey = ListView1.FocusedItem.Name
                    TopItemKey = ListView1.TopItem.Name
                End If
            End If
        Catch ex As Exception
            SelectedItemKey = ""
            TopItemKey = ""
        End Try
    End Sub
#End Region

    Public Sub Restore(ByVal ListView1 As ListView)
        ' An empty list has nothing to select, so the stored keys are kept unchanged.
        If ListView1.Items.Count = 0 Then Exit Sub
        Try
            ListView1.SuspendLayout()
            If ListView1.Items.ContainsKey(SelectedItemKey) Then
                ListView1.Items(SelectedItemKey).Selected = True
                ListView1.Items(SelectedItemKey).Focused = True
            Else
                SelectedItemKey = ""
                If ListView1.Items.Count > 0 Then
                    ListView1.Items(0).Selected = True
                    ListView1.Items(0).Focused = True
                End If
            End If
            ' Scrolling to the last item first means the next EnsureVisible usually has to scroll
            ' back up. That leaves the remembered top item at the top edge of the view, not just
            ' somewhere visible.
            If ListView1.Items.ContainsKey(TopItemKey) Then
                ListView1.Items(ListView1.Items.Count - 1).EnsureVisible()
                ListView1.Items(TopItemKey).EnsureVisible()
            Else
                TopItemKey = ""
                ListView1.Items(ListView1.Items.Count - 1).EnsureVisible()
                If Not ListView1.FocusedItem Is Nothing Then
                    ListView1.FocusedItem.EnsureVisible()
                End If
            End If
        Catch ex As Exception
        Finally
            ListView1.ResumeLayout()
        End Try
    End Sub
    Public Sub Restore(ByVal SJL As SJList)
        ' Same early exit as the ListView overload; the keys survive for a later call.
        If SJL.Items.Count = 0 Then Exit Sub

        Try
            SJL.SuspendLayout()
            If SJL.Items.Contains(SelectedItemKey) Then
                SJL.Items(SelectedItemKey).Selected = True
                SJL.FocusRowByKey(SelectedItemKey, True)
            Else
                SelectedItemKey = ""
                If SJL.Items.Count > 0 Then
                    SJL.Items(0).Selected = True
                    SJL.FocusRow(SJL.Items(0), True)
                End If
            End If
            If SJL.Items.Contains(TopItemKey) Then
                SJL.MakeTop(SJL.Items(TopItemKey).Index)
            Else
                TopItemKey = ""
                If Not SJL.FocusedItem Is Nothing Then
                    SJL.EnsureVisible(SJL.FocusedIndex)
                End If
            End If
        Catch ex As Exception
        Finally
            SJL.ResumeLayout()
        End Try
    End Sub

End Class
End Namespace
