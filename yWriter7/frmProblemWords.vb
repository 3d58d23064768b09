' Edits a list of up to 30 problem words, each paired with a replacement held in the row's second
' column. Load fills the list from the settings pairs BadWordN and BadWordReplacementN for N from
' 1 to 30. Add, Edit and OK write the whole list back through SaveWords. Delete changes only the
' list, so the settings see the removal at the next SaveWords. Window and column layout are read
' on load and stored on closing under the "ProblemWords" key.
Imports LibLorbeto
Imports LibLorbetoWin.Globals.modGlobals
Friend Class frmProblemWords

    Private Sub cmdAdd_Click(eventSender As Object, e As EventArgs) Handles cmdAdd.Click

        Try

            ' The cap of 30 matches the slots that FillList reads and SaveWords writes, so a 31st
            ' row could never be stored.
            If ListView1.Items.Count >= 30 Then
                cLang.TransMsgBox("Only @1@ words allowed.", MsgBoxStyle.Exclamation, "", CStr(30))

                Exit Sub

            End If


            Dim frm As New frmProblemWord()

            If frm.ShowDialog() = DialogResult.OK Then
                ' An empty word is not added, because FillList treats an empty BadWord slot as
                ' unused and would drop it anyway.
                If frm.txtProblemWord.Text <> "" Then

                    With ListView1.Items.Add(frm.txtProblemWord.Text)
                        .SubItems.Add(frm.txtReplacement.Text)
                    End With

                    SaveWords()
                End If
            End If


        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try


    End Sub


    Private Sub cmdDelete_Click(eventSender As Object, e As EventArgs) Handles cmdDelete.Click

        If ListView1.FocusedItem Is Nothing Then Exit Sub

        Try
            ListView1.FocusedItem.Remove()

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub


    Private Sub cmdEdit_Click(eventSender As Object, e As EventArgs) Handles cmdEdit.Click
        If ListView1.FocusedItem Is Nothing Then Exit Sub

        Dim sBadWord As String, sReplacement As String
        Dim frm As New frmProblemWord()

        Try


            sBadWord = ListView1.FocusedItem.Text
            ' SubItems(1) exists on every row because both Add and FillList always add a
            ' replacement subitem, even an empty one.
            sReplacement = ListView1.FocusedItem.SubItems(1).Text

            frm.DataToForm(sBadWord, sReplacement)

            If frm.ShowDialog() = DialogResult.OK Then
                sBadWord = frm.txtProblemWord.Text
                sReplacement = frm.txtReplacement.Text

                ' A blank edited word keeps the old word, but the replacement is stored even when
                ' empty.
                If sBadWord <> "" Then ListView1.FocusedItem.Text = sBadWord
                ListView1.FocusedItem.SubItems(1).Text = sReplacement

                SaveWords()
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try


    End Sub


    Private Sub cmdOK_Click(eventSender As Object, e As EventArgs) Handles cmdOK.Click
        SaveWords()
        ' Close, not Hide: under Mono a dialog ended by Hide leaves the other windows disabled.
        Me.Close()
        cDelay.DoEvents()
    End Sub


    Private Sub frmProblemWords_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Layout is stored on every close, whether through OK or the window's close box.
        cSettingsW.StoreWindowSettings("ProblemWords", Me)

        cSettingsW.StoreColumnSettings("ProblemWords", ListView1)

    End Sub


    Private Sub frmProblemWords_Load(eventSender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yWriter7ico

        cSettingsW.ReadWindowSettings("ProblemWords", Me, True)

        cSettingsW.ReadColumnSettings("ProblemWords", ListView1)

        FillList()

        If cLang.CurrentLanguage <> "English" Then cLang.TranslateForm(Me)
        cFormFont.SetFormFont(Me, cUIFont.UIFont)
    End Sub

    Private Sub FillList()

        ListView1.Items.Clear()

        Try
            Dim sBadWord As String
            ' Empty slots are skipped, so slots 1 and 3 filled load as rows 0 and 1 and are
            ' renumbered 1 and 2 at the next save.
            For i As Integer = 1 To 30

                sBadWord = cSettings.sGet("BadWord" & i, "")

                If sBadWord <> "" Then
                    With ListView1.Items.Add(sBadWord)
                        .SubItems.Add(cSettings.sGet("BadWordReplacement" & i, ""))
                    End With
                End If


            Next

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try


    End Sub

    Private Sub SaveWords()

        Try
            For i As Integer = 1 To 30
                ' Row i-1 goes to slot i. With 2 rows, slots 1 and 2 get them and slots 3 to 30
                ' are blanked, which clears entries left by deleted rows.
                If i <= ListView1.Items.Count Then
                    cSettings.sSet("BadWord" & i, ListView1.Items(i - 1).Text)
                    cSettings.sSet("BadWordReplacement" & i, ListView1.Items(i - 1).SubItems(1).Text)
                Else
                    cSettings.sSet("BadWord" & i, "")
                    cSettings.sSet("BadWordReplacement" & i, "")
                End If
            Next

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try


    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub
End Class
