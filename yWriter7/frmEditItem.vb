' Dialog for editing one project item. The constructor looks the item up by ID in the project and
' copies its title, AKA, description, tags and image path into the controls. Edits stay in the
' controls until OK, which writes them back into that same item object, saves it and stores the
' window layout. Both buttons set DialogResult and hide the form rather than close it.
Imports LibYW7
Imports LibLorbetoWin.Globals

Friend Class frmEditItem
	Inherits System.Windows.Forms.Form

	' Finished event

	Public Event Finished(ByVal Cancelled As Boolean)

	Private CurrentItem As LibYW7.clsItem
	Private cProject As LibYW7.clsProject

	Public Sub New(ByVal ProjectClass As clsProject, ByVal ID As Integer, Optional ByVal WhichTab As Integer = 0)

		MyBase.New()

		InitializeComponent()

		Try

			cProject = ProjectClass

			' This object is kept for FormToData, which writes OK's changes into it.
			CurrentItem = cProject.ItemByID(ID)

			DataToForm(CurrentItem)

			Try
				txtTitle.SelectAll()
				txtTitle.Focus()
			Catch ex As Exception

			End Try

		Catch ex As Exception

		End Try

	End Sub

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

		' Cancel leaves the item untouched, because nothing was copied from the controls.
		DialogResult = Windows.Forms.DialogResult.Cancel

		Hide()

	End Sub

	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

		FormToData(CurrentItem)

		DialogResult = Windows.Forms.DialogResult.OK

		Hide()

	End Sub

	Private Sub frmEditItem_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Try

			' Translation is skipped when the current language is English.
			If cLang.CurrentLanguage <> "English" Then

				Text = cLang.GetTranslation(Text)

				cLang.TranslateForm(Me)

			End If

			cFormFont.SetFormFont(Me, cUIFont.UIFont)

			' Reads the layout stored under "EditItem", which FormToData writes on OK.
			cSettingsW.ReadWindowSettings("EditItem", Me, True)

			cTheme.SetTheme(Me)

		Catch ex As Exception

			cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

		End Try

	End Sub

	Private Sub DataToForm(ByVal cItem As LibYW7.clsItem)

		Try

			txtTitle.Text = cItem.Title

			txtAKA.Text = cItem.AKA

			txtDesc.Text = cItem.DescText

			txtTags.Text = cItem.Tags

			txtImageFile.Text = cItem.ImageFile
			yWriter7.YWSubs.modSubs.DisplayImage(cProject, txtImageFile.Text, Picture1, Image2, TabImage)

			' Text direction follows the project's RightToLeft field, not the item.
			If cProject.cFields.Bool("RightToLeft") Then
				cTextDirection.SetTextDirection(Me, RightToLeft.Yes)
			Else
				cTextDirection.SetTextDirection(Me, RightToLeft.No)
			End If

		Catch ex As Exception

			cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

		End Try

	End Sub

	Private Sub FormToData(ByVal cItem As LibYW7.clsItem)

		Try

			cItem.Title = txtTitle.Text

			cItem.AKA = txtAKA.Text

			cItem.DescText = txtDesc.Text

			cItem.Tags = txtTags.Text

			cItem.ImageFile = txtImageFile.Text

			cItem.Save()

			cSettingsW.StoreWindowSettings("EditItem", Me)

		Catch ex As Exception

			cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

		End Try

	End Sub

	Private Sub cmdSelectImage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectImage.Click

		Try

			Dim ret As String

			ret = yWriter7.YWSubs.modSubs.SelectAndCopyImage(cProject)

			' An empty return means no image was chosen, so the current path and picture stay.
			If ret <> "" Then

				txtImageFile.Text = ret
				yWriter7.YWSubs.modSubs.DisplayImage(cProject, txtImageFile.Text, Picture1, Image2, TabImage)

			End If

		Catch ex As Exception

			cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

		End Try

	End Sub

	Private Sub cmdClearPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearPic.Click

		' Only the controls are cleared; the item's ImageFile becomes empty when OK is pressed.
		Image2.Image = Nothing
		txtImageFile.Text = ""


	End Sub
End Class
