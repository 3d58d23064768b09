' Shows a word-frequency table in a list view. The caller passes a collection of word records to
' FillForm, which lists each word with its count, reports the total and unique counts, and can
' sort by count in descending order. Column clicks re-sort through the same sorter. A context-menu
' item raises ShowWordInScene with the focused word, and a button copies the table to the
' clipboard.
Imports System.ComponentModel
Imports LibLorbeto
Imports LibLorbetoWin
Imports LibLorbetoWin.cSubs
Imports LibLorbetoWin.Globals.modGlobals

Friend Class frmWordCount

    ''' <summary>
    ''' Carries the first-column text of the focused row; the listener decides what to do with it.
    ''' </summary>
    Public Event ShowWordInScene(strToFind As String)

    ''' <summary>
    ''' One sorter instance, used both by FillForm and by column-click sorting.
    ''' </summary>
    Private lvwColumnSorter As New clsListViewSort

    Private Sub cmdOK_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdOK.Click
        ' Close, not Hide: under Mono a dialog ended by Hide leaves the other windows disabled.
        Close()
    End Sub


    Private Sub frmWordCount_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub frmWordCount_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
        Icon = My.Resources.yWriter7ico
        cFormFont.SetFormFont(Me, cUIFont.UIFont)


    End Sub

    ''' <summary>
    ''' Reads colHash from index 1 to Count; records with counts 3 and 2 give "Total words: 5
    ''' Unique: 2", where the unique figure is the list view's item count.
    ''' </summary>
    Public Sub FillForm(colHash As clsCollection(Of LibYW7.HashRec), WithSort As Boolean)

        Try

            BusyMouse()

            ListView1.BeginUpdate()
            ListView1.SuspendLayout()


            ' Nothing assigned to an Integer is 0, so the sum starts at zero.
            Dim total As Integer = Nothing
            For i = 1 To colHash.Count
                With colHash.Item(i)
                    ListView1.Items.Add(.Word).SubItems.Add(.Count)
                    total += .Count  'total of the hash
                End With
            Next

            lblInfo.Text = "Total words: " & total & " Unique: " & ListView1.Items.Count

            If WithSort Then
                lvwColumnSorter.Order = SortOrder.Descending
                ' Column 1 holds the count sub-item, so the most frequent words come first.
                lvwColumnSorter.SortColumn = 1
                ListView1.ListViewItemSorter = lvwColumnSorter
                ListView1.Sort()
            End If

            ListView1.EndUpdate()
            ListView1.ResumeLayout()

            NormalMouse()


        Catch ex As Exception

            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)


        End Try

    End Sub

    Private Sub ListView1_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles ListView1.ColumnClick
        lvwColumnSorter.DoSort(ListView1, e.Column)

    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub cmdCopy_Click(sender As Object, e As EventArgs) Handles cmdCopy.Click

        Dim sb As New Text.StringBuilder

        For Each itm As ListViewItem In ListView1.Items
            Try
                ' Each row becomes one "word,count" line of comma-separated text.
                sb.Append(itm.Text & ",")
                sb.AppendLine(itm.SubItems(1).Text)
            Catch ex As Exception

            End Try
        Next

        ' Clearing first means an empty list leaves the clipboard empty instead of holding older
        ' content.
        Clipboard.Clear()

        If sb.Length > 0 Then
            Clipboard.SetText(sb.ToString)
        End If

    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ctxRC.Opening

    End Sub

    Private Sub ShowInSceneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowInSceneToolStripMenuItem.Click
        Dim strToFind As String = ""
        Try

            ' The selection count is checked, but the word is taken from the focused item.
            If ListView1.SelectedItems.Count > 0 Then
                strToFind = ListView1.FocusedItem.Text
                RaiseEvent ShowWordInScene(strToFind)
            End If

        Catch ex As Exception

            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)


        End Try

    End Sub

    Private Sub lblInfo_Click(sender As Object, e As EventArgs) Handles lblInfo.Click

    End Sub
End Class
