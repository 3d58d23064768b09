' Provides a dialog for editing one location of a project. The constructor looks the location up
' by ID and fills the text boxes and image preview from it. Load applies the UI font, a
' translation when the language is not English, saved window placement and the theme. OK copies
' the boxes back into the location, saves it and stores the window placement. Cancel only hides
' the form.
Imports LibYW7
Imports LibLorbetoWin.Globals
Imports yWriter7.YWSubs

Friend Class frmEditLocation
    Public Event Finished(Cancelled As Boolean)

    Private CurrentLocation As clsLocation
    Private cProject As clsProject

    Public Sub New(ProjectClass As clsProject, ID As Integer, Optional WhichTab As Integer = 0)
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The project must be set before DataToForm runs, because DataToForm reads it for the
        ' image display and the RightToLeft setting.
        cProject = ProjectClass
        CurrentLocation = cProject.LocationByID(ID)
        DataToForm(CurrentLocation)
    End Sub
    ''' <summary>
    ''' FormToData is never reached here, so every edit, including a picked or cleared image, is
    ''' dropped.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Hide()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        FormToData(CurrentLocation)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    ''' <summary>
    ''' This runs on every activation, so the title is selected each time and typing replaces it.
    ''' </summary>
    Private Sub frmEditLocation_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            txtTitle.SelectAll()
            txtTitle.Focus()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub frmEditLocation_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        cFormFont.SetFormFont(Me, cUIFont.UIFont)

        If cLang.CurrentLanguage <> "English" Then
            Me.Text = cLang.GetTranslation(Me.Text)
            cLang.TranslateForm(Me)
        End If

        'Mostly placement stuff
        cSettingsW.ReadWindowSettings("EditLoc", Me, True)
        Call cTheme.SetTheme(Me)
    End Sub
    Private Sub DataToForm(cLocation As clsLocation)

        txtTitle.Text = cLocation.Title
        txtDesc.Text = cLocation.DescText
        txtTags.Text = cLocation.Tags
        txtAKA.Text = cLocation.AKA
        txtImageFile.Text = cLocation.ImageFile
        Call DisplayImage(cProject, txtImageFile.Text, Picture1, Image2, TabImage)

        ' The direction is set both ways, so it always follows the project's RightToLeft field.
        If cProject.cFields.Bool("RightToLeft") = True Then
            Call cTextDirection.SetTextDirection(Me, RightToLeft.Yes)
        Else
            Call cTextDirection.SetTextDirection(Me, RightToLeft.No)
        End If

        txtTitle.SelectAll()
    End Sub
    Private Sub FormToData(cLocation As clsLocation)

        cLocation.Title = txtTitle.Text
        cLocation.DescText = txtDesc.Text
        cLocation.AKA = txtAKA.Text
        cLocation.Tags = txtTags.Text
        cLocation.ImageFile = txtImageFile.Text
        ' Window placement is stored only on this OK path.
        cLocation.Save()
        Call cSettingsW.StoreWindowSettings("EditLoc", Me)
    End Sub

    Private Sub cmdSelectImage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectImage.Click
        Try
            Dim Ret As String = SelectAndCopyImage(cProject)
            ' An empty result leaves the current image and path as they are.
            If Ret <> "" Then
                Me.txtImageFile.Text = Ret
                Call DisplayImage(cProject, txtImageFile.Text, Picture1, Image2, TabImage)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' This clears the preview and path on the form only; the location changes only when OK saves
    ''' it.
    ''' </summary>
    Private Sub cmdClearPic_Click(sender As Object, e As EventArgs) Handles cmdClearPic.Click
        Image2.Image = Nothing
        txtImageFile.Text = ""
    End Sub

End Class
