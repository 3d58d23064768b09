' Gathers the dialog's find-and-replace settings into a LibLorbeto.SJFind.FindOptions value and
' passes it to the owner through FindEvent or ReplaceEvent; the handlers do the searching. Every
' button and F3 key first calls MakeFindOptions, which throws on bad input, so the error is shown
' in a message box and no event is raised. After an event returns, the entered text goes into the
' combo lists and the autocomplete collections. Closing the form by hand only hides it, so one
' instance keeps its history between uses.
Imports LibLorbetoWin.Globals

Public Class frmFind

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		' Field initializers run right after MyBase.New, so both collections exist here.
		' UpdateFindStrings later adds to these same fields.
		cmbFind.AutoCompleteCustomSource = colFindStrings
		cmbReplace.AutoCompleteCustomSource = colReplaceStrings

	End Sub

	Private Sub cmbFind_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbFind.Enter
		cmbFind.SelectAll()
	End Sub

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Hide()
	End Sub

	Private Sub cmdFind_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFind.Click
		ClickedFind()
	End Sub

	Private Sub cmdFindPrev_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFindPrev.Click
		ClickedPrev()
	End Sub

	Private Sub cmdReplace_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdReplace.Click
		Try

			' An exception from MakeFindOptions or from a ReplaceEvent handler skips the history
			' updates below and is shown to the user instead.
			Dim findOptions As LibLorbeto.SJFind.FindOptions = MakeFindOptions(LibLorbeto.SJFind.FindType.eReplace, LibLorbeto.SJFind.SearchDirection.eForwards)

			RaiseEvent ReplaceEvent(findOptions)

			If cmbFind.FindStringExact(cmbFind.Text) < 0 Then cmbFind.Items.Add(cmbFind.Text)
			If cmbReplace.FindStringExact(cmbReplace.Text) < 0 Then cmbReplace.Items.Add(cmbReplace.Text)

			Call UpdateFindStrings()

			Call ClearSpares()

		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub

	Private Sub cmdReplaceAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReplaceAll.Click
		Try

			' Replace All passes a backwards direction, unlike single Replace, and hides the
			' dialog once it succeeds.
			Dim findOptions As LibLorbeto.SJFind.FindOptions = MakeFindOptions(LibLorbeto.SJFind.FindType.eReplaceAll, LibLorbeto.SJFind.SearchDirection.eBackwards)

			RaiseEvent ReplaceEvent(findOptions)

			If cmbFind.FindStringExact(cmbFind.Text) < 0 Then cmbFind.Items.Add(cmbFind.Text)
			If cmbReplace.FindStringExact(cmbReplace.Text) < 0 Then cmbReplace.Items.Add(cmbReplace.Text)

			Call UpdateFindStrings()

			Call ClearSpares()

			Me.Hide()

		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Only enabled check boxes are read. A whole-word or regex box left checked while the other
	''' one disables it is ignored and keeps the structure's default.
	''' </summary>
	Private Function MakeFindOptions(DoWhat As LibLorbeto.SJFind.FindType, Direction As LibLorbeto.SJFind.SearchDirection) As LibLorbeto.SJFind.FindOptions
		Dim replaceInFind As Boolean
		Try
            Dim findStruct As New LibLorbeto.SJFind.FindOptions With {
                .Direction = Direction,
                .Sensitive = chkCaseSensitive.Checked
            }

            If chkWholeWordOnly.Enabled Then
				findStruct.WholeWord = chkWholeWordOnly.Checked
			End If

			If chkRegex.Enabled Then
				findStruct.UseRegex = chkRegex.Checked
			End If

			findStruct.FindType = DoWhat

			findStruct.EnteredSearchString = cmbFind.Text

			' This test comes before the replace tests, so find and replace both reject an empty
			' search.
			If findStruct.EnteredSearchString = "" Then Throw New Exception("Search string cannot be empty")

			If DoWhat = LibLorbeto.SJFind.FindType.eReplace Or DoWhat = LibLorbeto.SJFind.FindType.eReplaceAll Then
				findStruct.ReplaceWith = cmbReplace.Text

				' With case sensitivity on, only an exact match counts as the same. With it off,
				' the next test uses cText.StringsEqual to catch strings that differ only in case.
				If findStruct.Sensitive And findStruct.SearchStringParsed = findStruct.ReplaceWith Then
					Throw New Exception("Search and replace strings are the same")
				End If

				If Not findStruct.Sensitive And cText.StringsEqual(findStruct.SearchStringParsed, findStruct.ReplaceWith) Then
					Throw New Exception("Search and replace strings are identical (turn on case sensitive?)")
				End If

				' Without whole-word matching, CountStringInString compares the entered search and
				' replace text, binary or text according to the case setting. Any positive count
				' rejects the replace.
				If Not findStruct.WholeWord Then
					If findStruct.Sensitive And cText.CountStringInString(findStruct.EnteredSearchString, findStruct.ReplaceWith, LibLorbeto.Compat.CompatStd.CompareMethod.Binary) > 0 Then
						replaceInFind = True
					ElseIf Not findStruct.Sensitive And cText.CountStringInString(findStruct.EnteredSearchString, findStruct.ReplaceWith, LibLorbeto.Compat.CompatStd.CompareMethod.Text) > 0 Then
						replaceInFind = True
					End If
					If replaceInFind Then
						Throw New Exception("Invalid Search/Replace. Your 'replace' string is contained in your 'find' string. Try again after ticking 'Whole Word'")
					End If
				End If
			End If
			Return findStruct
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	''' <summary>
	''' Keeps at most ten entries per list by deleting index 10 until ten remain; with 12 items,
	''' index 10 is removed twice. Errors are logged, not shown.
	''' </summary>
	Private Sub ClearSpares()
		Try
			While cmbFind.Items.Count > 10
				cmbFind.Items.RemoveAt(10)
			End While
			While cmbReplace.Items.Count > 10
				cmbReplace.Items.RemoveAt(10)
			End While
		Catch ex As Exception
			cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
		End Try
	End Sub

	''' <summary>
	''' Everything is made visible first so that earlier calls leave no trace. The label and replace
	''' box hide only when both flags are set, while (True, False) hides just the Replace button.
	''' </summary>
	Public Sub ResetControls(DisableReplace As Boolean, DisableReplaceAll As Boolean)

		lblReplace.Visible = True
		cmbReplace.Visible = True
		cmdReplace.Visible = True
		cmdReplaceAll.Visible = True


		If DisableReplace And DisableReplaceAll Then
			lblReplace.Visible = False
			cmbReplace.Visible = False

		End If

		If DisableReplace Then
			cmdReplace.Visible = False
		End If

		If DisableReplaceAll Then
			cmdReplaceAll.Visible = False
		End If

	End Sub

	Private Sub frmFind_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' Only a user close is cancelled and turned into a hide; other close reasons still close
		' the form.
		If e.CloseReason = CloseReason.UserClosing Then
			e.Cancel = True
			Me.Hide()
		End If
	End Sub

	Private Sub frmFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

		' F3 searches forwards and Shift+F3 backwards. Ctrl+F clears both boxes and returns focus
		' to the find box.
		If e.KeyCode = Keys.F3 And Not e.Shift Then
			e.Handled = True
			ClickedFind()
		End If

		If e.Shift And e.KeyCode = Keys.F3 Then
			e.Handled = True
			ClickedPrev()
		End If

		Try

			If e.KeyCode = Keys.F Then
				If e.Control Then
					cmbFind.Text = ""
					cmbReplace.Text = ""
					cmbFind.Focus()
				End If
			End If

		Catch ex As Exception
			cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
		End Try

	End Sub

	Private colFindStrings As New AutoCompleteStringCollection
	Private colReplaceStrings As New AutoCompleteStringCollection

	Private Sub ClickedFind()
		Try

			Dim findOptions As LibLorbeto.SJFind.FindOptions = MakeFindOptions(LibLorbeto.SJFind.FindType.eFind, LibLorbeto.SJFind.SearchDirection.eForwards)

			RaiseEvent FindEvent(findOptions)

			' The replace text can enter the autocomplete collection here but never the combo's
			' items.
			UpdateFindStrings()

			If cmbFind.FindStringExact(cmbFind.Text) < 0 Then cmbFind.Items.Add(cmbFind.Text)

			ClearSpares()

		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub

	Private Sub UpdateFindStrings()
		' The find text is never empty at this point because MakeFindOptions has already thrown
		' for it. The replace text may be empty, so it is tested.
		If Not colFindStrings.Contains(cmbFind.Text) Then
			colFindStrings.Add(cmbFind.Text)
		End If

		If cmbReplace.Text <> "" Then
			If Not colReplaceStrings.Contains(cmbReplace.Text) Then
				colReplaceStrings.Add(cmbReplace.Text)
			End If
		End If
	End Sub

	Private Sub ClickedPrev()

		Try

			Dim findOptions As LibLorbeto.SJFind.FindOptions = MakeFindOptions(LibLorbeto.SJFind.FindType.eFind, LibLorbeto.SJFind.SearchDirection.eBackwards)

			RaiseEvent FindEvent(findOptions)

			UpdateFindStrings()

			If cmbFind.FindStringExact(cmbFind.Text) < 0 Then cmbFind.Items.Add(cmbFind.Text)

			ClearSpares()

		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub

	Private Sub frmFind_Load(sender As Object, e As EventArgs) Handles MyBase.Load

		cFormFont.SetFormFont(Me, cUIFont.UIFont)

	End Sub

	''' <summary>
	''' Regex and whole-word exclude each other: checking one disables the other, and
	''' MakeFindOptions then skips the disabled one.
	''' </summary>
	Private Sub chkRegex_CheckedChanged(sender As Object, e As EventArgs) Handles chkRegex.CheckedChanged
		If chkRegex.Checked Then
			chkWholeWordOnly.Enabled = False
		Else
			chkWholeWordOnly.Enabled = True
		End If
	End Sub

	Private Sub chkWholeWordOnly_CheckedChanged(sender As Object, e As EventArgs) Handles chkWholeWordOnly.CheckedChanged
		If chkWholeWordOnly.Checked Then
			chkRegex.Enabled = False
		Else
			chkRegex.Enabled = True
		End If
	End Sub

	''' <summary>
	''' Raised with validated options for Find Next and Find Previous. An exception from a handler
	''' reaches the caller's message box.
	''' </summary>
	Public Event FindEvent(FindOptions As LibLorbeto.SJFind.FindOptions)

	Public Event ReplaceEvent(FindOptions As LibLorbeto.SJFind.FindOptions)

End Class
