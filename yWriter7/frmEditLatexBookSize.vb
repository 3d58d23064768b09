' Edits a named set of LaTeX page dimensions: stock size, type block and six margins. The sets are
' kept in the shared cBookSizes collection and stored in LATEXBOOKSIZES_FILE. The combo box
' supplies the key: picking a name loads its values into the text boxes, and Save writes the boxes
' back under whatever name is typed. Each save or delete rewrites the file.
Imports LibYW7
Imports LibLorbetoWin.Globals

Public Class frmEditLatexBookSize

    ''' <summary>
    ''' Starts True so that filling the combo during Load does not run the selection handler. Load
    ''' clears it once the list is built.
    ''' </summary>
    Private SuppressChange As Boolean = True

	Private Sub frmEditLatexBookSize_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		StandardFormSetup(Me, "LatexBookSizes")
		FillCombo()
		SuppressChange = False
	End Sub

	Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        If cmbLatexBookSizes.Text.Length > 0 Then FormToData()
	End Sub

	Private Sub FormToData()
		Dim lBook As New clsLatexBookSize

		lBook.StockH = txtStockH.Text
		lBook.StockW = txtStockW.Text
		lBook.TypeBlockH = txtBlockH.Text
		lBook.TypeBlockW = txtBlockW.Text
		lBook.MarginLeft = txtMarginLeft.Text
		lBook.MarginRight = txtMarginRight.Text
		lBook.MarginUpper = txtMarginUpper.Text
		lBook.MarginLower = txtMarginLower.Text
		lBook.MarginHeader = txtMarginHeader.Text
		lBook.MarginFooter = txtMarginFooter.Text

		' Removing and then re-adding under the same name means an existing entry is replaced and
		' a new name creates an entry.
		cBookSizes.Remove(cmbLatexBookSizes.Text)
		cBookSizes.Add(lBook, cmbLatexBookSizes.Text)
		If cmbLatexBookSizes.FindStringExact(cmbLatexBookSizes.Text) < 0 Then cmbLatexBookSizes.Items.Add(cmbLatexBookSizes.Text)
		cBookSizes.Save(LATEXBOOKSIZES_FILE)

	End Sub

	Public Sub DataToForm(Key As String)
		Dim lBook As clsLatexBookSize

		cmbLatexBookSizes.Text = Key
		lBook = cBookSizes.ByKey(Key)
		' An unknown name, including the empty string, shows the values of a new clsLatexBookSize.
		If lBook Is Nothing Then lBook = New clsLatexBookSize

		txtStockH.Text = lBook.StockH
		txtStockW.Text = lBook.StockW
		txtBlockH.Text = lBook.TypeBlockH
		txtBlockW.Text = lBook.TypeBlockW
		txtMarginLeft.Text = lBook.MarginLeft
		txtMarginRight.Text = lBook.MarginRight
		txtMarginUpper.Text = lBook.MarginUpper
		txtMarginLower.Text = lBook.MarginLower
		txtMarginHeader.Text = lBook.MarginHeader
		txtMarginFooter.Text = lBook.MarginFooter

	End Sub

	Private Sub FillCombo()
		Dim StartWith As String
		Dim aBook As clsLatexBookSize

		StartWith = cmbLatexBookSizes.Text
		cmbLatexBookSizes.Items.Clear()
		cBookSizes.Load(LATEXBOOKSIZES_FILE)
		For Each aBook In cBookSizes
			cmbLatexBookSizes.Items.Add(aBook.Key)
		Next
		If cmbLatexBookSizes.Items.Count > 0 Then
			' Keeps a name already typed. Otherwise it selects the first entry.
			If StartWith.Length > 0 Then cmbLatexBookSizes.Text = StartWith Else cmbLatexBookSizes.SelectedIndex = 0
		End If
	End Sub

	Private Sub cmbLatexBookSizes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLatexBookSizes.SelectedIndexChanged
		Dim Key As String

		If SuppressChange Then Exit Sub
		Key = cmbLatexBookSizes.Text
		DataToForm(Key)

	End Sub

	Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
		Dim Key As String

		Key = cmbLatexBookSizes.Text
		cBookSizes.Remove(Key)
		cBookSizes.Save(LATEXBOOKSIZES_FILE)
		' Clearing the name lets FillCombo select entry 0. That fires SelectedIndexChanged, which
		' loads the entry's values.
		DataToForm("")
		FillCombo()

	End Sub
End Class
