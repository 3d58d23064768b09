' Records which row of a ListView or SJList has focus and which is scrolled to the top, by key.
' After the list is rebuilt, it restores selection, focus and scroll position. The constructor
' captures the keys, and Restore looks them up again. When a key is no longer present, Restore
' falls back to the first row for selection and to the focused row for scrolling. Both overload
' pairs swallow exceptions.
Namespace CustomControls
Public Class clsListPos
    Private SelectedItemKey As String
    Private TopItemKey As String
    Public Sub New(ByVal ListView1 As ListView)
        Me.RememberSelectedItem(ListView1)

    End Sub
    Public Sub New(ByVal List As SJList)
        Me.RememberSelectedItem(List)

    End Sub

    ''' <summary>
    ''' If no row has focus, both keys default to the first row's key. Any exception leaves both
    ''' keys empty, so Restore falls back to row 0.
    ''' </summary>
    Private Sub RememberSelectedItem(ByVal List As SJList)
        SelectedItemKey = ""
        TopItemKey = ""
        Try
            If List.Items.Count() > 0 Then
                If Not List.FocusedItem Is Nothing Then

                    SelectedItemKey = List.FocusedItem.Name()
                    TopItemKey = List.TopItem.Name()

                Else
                    'default to top item
                    SelectedItemKey = List.Row(0).Key
                    TopItemKey = SelectedItemKey
                End If

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' If nothing has focus, both keys stay unset, and Restore then takes its not-found branches.
    ''' </summary>
    Private Sub RememberSelectedItem(ByVal ListView1 As ListView)
        Try


            If ListView1.Items.Count > 0 Then
                If ListView1.FocusedItem Is Nothing Then

                Else
                    SelectedItemKey = ListView1.FocusedItem.Name
                    TopItemKey = ListView1.TopItem.Name
                End If
            End If

        Catch ex As Exception
            SelectedItemKey = ""
            TopItemKey = ""

        End Try

    End Sub
    Public Sub Restore(ByVal ListView1 As ListView)

        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        Try
            ListView1.SuspendLayout()
            ' Selection and focus both go to the remembered item so keyboard navigation continues
            ' from it.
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
            If ListView1.Items.ContainsKey(TopItemKey) Then
                ' EnsureVisible scrolls only as far as needed. Scrolling to the last item first
                ' and then back up leaves the remembered item at the top of the view rather than
                ' at the bottom.
                ListView1.Items(ListView1.Items.Count - 1).EnsureVisible()
                ListView1.Items(TopItemKey).EnsureVisible()
            Else
                TopItemKey = ""
                ' With no remembered top item, the view is pushed to the end and then scrolled
                ' back so the focused item is visible.
                ListView1.Items(ListView1.Items.Count - 1).EnsureVisible()
                If Not ListView1.FocusedItem Is Nothing Then
                    ListView1.FocusedItem.EnsureVisible()
                End If
            End If

        Catch ex As Exception

        Finally
            ' Layout is resumed in Finally, so a failed lookup does not leave the list suspended.
            ListView1.ResumeLayout()
        End Try
    End Sub
    ''' <summary>
    ''' This is the SJList counterpart. MakeTop places the remembered row at the top directly, so no
    ''' scroll to the end is needed.
    ''' </summary>
    Public Sub Restore(ByVal SJL As SJList)
        If SJL.Items.Count() = 0 Then
            Exit Sub
        End If
        Try
            SJL.SuspendLayout()
            If SJL.Items.Contains(SelectedItemKey) Then
                SJL.Items(SelectedItemKey).Selected = True
                SJL.FocusRowByKey(SelectedItemKey, True)
            Else
                SelectedItemKey = ""
                If SJL.Items.Count() > 0 Then
                    SJL.Items.Item(0).Selected = True
                    SJL.FocusRow(SJL.Items.Item(0), True)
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
