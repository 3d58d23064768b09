' Shows a dialog for editing one character of a project. The constructor looks the character up by
' ID, copies its fields into the controls and selects the requested tab, and Load then applies the
' font, translation, stored window layout and theme. Save copies the controls back into that same
' character object, saves it and stores the window layout before hiding the form with an OK
' result. Cancel hides the form with a Cancel result and writes nothing back.
Option Strict Off
Option Explicit On

Imports LibLorbeto.XMLClasses
Imports LibLorbeto
Imports LibLorbetoWin.Globals
Imports LibYW7
Imports yWriter7.YWSubs
Imports System.Windows.Forms

Friend Class frmEditCharacter
	Inherits Form
	
	Public Event Finished(Cancelled As Boolean)
	
	''' <summary>
	''' The character found in the constructor; FormToData writes the edited values back into this
	''' same object.
	''' </summary>
	Dim CurrentChar As clsCharacter
	Dim cProject As clsProject
	
    Public Sub New(ProjectClass As clsProject, CharID As Integer, ByVal WhichTab As Integer)

        MyBase.New()

        InitializeComponent()
        ' Any failure here is logged rather than thrown, so the form can still be built even if it
        ' is only partly filled.
        Try

            cProject = ProjectClass
            CurrentChar = cProject.CharByID(CharID)
            DataToForm(CurrentChar)
            TabControl1.SelectTab(WhichTab)
            ' Failures to select or focus the short name are ignored so that they do not stop
            ' construction.
            Try
                txtShortName.SelectAll()
                txtShortName.Focus()
            Catch ex As Exception

            End Try
            txtShortName.SelectAll()
            Try
                txtShortName.Focus()
            Catch ex As Exception

            End Try
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cmdCancel_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' FormToData logs and rethrows its errors, so the dialog stays open and does not return OK
    ''' if saving failed.
    ''' </summary>
    Private Sub cmdSave_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdSave.Click
        Try
            FormToData(CurrentChar)
        Catch ex As Exception
            Exit Sub
        End Try

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub cmdSelectImage_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdSelectImage.Click
        Dim CurrDir As String
        Try
            CurrDir = SelectAndCopyImage(cProject)
            ' An empty result means no image was chosen, so the current path and picture are kept.
            If CurrDir <> "" Then
                txtImageFile.Text = CurrDir
                DisplayImage(cProject, txtImageFile.Text, Picture1, Image2, TabImage)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub frmEditCharacter_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load

        Try
            cFormFont.SetFormFont(Me, cUIFont.UIFont)
            ' Translation runs only when the current language is not English.
            If cLang.CurrentLanguage <> "English" Then
                Me.Text = cLang.GetTranslation(Me.Text)
                cLang.TranslateForm(Me)
            End If

            ' Uses the same "EditChar" key that FormToData stores under, so the layout saved on a
            ' successful Save is restored here next time.
            cSettingsW.ReadWindowSettings("EditChar", Me, True)
            cTheme.SetTheme(Me)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub DataToForm(ByVal cChr As clsCharacter)
        Try

            txtShortName.Text = cChr.Title
            txtBio.Text = cChr.Bio
            txtGoals.Text = cChr.Goals
            txtNotes.Text = cChr.Notes
            txtImageFile.Text = cChr.ImageFile
            txtFullname.Text = cChr.FullName
            txtAlternate.Text = cChr.AKA
            txtDesc.Text = cChr.DescText
            txtTags.Text = cChr.Tags
            ' Puts the caret after the short name's last character.
            txtShortName.SelectionStart = Len(txtShortName.Text)
            If cChr.Major = True Then
                optMajor.Checked = True
            Else
                optMinor.Checked = True
            End If

            DisplayImage(cProject, txtImageFile.Text, Picture1, Image2, TabImage)

            ' If the title is "Ann" and the full name is "Ann Lee", the caption becomes "Ann (Ann
            ' Lee)". A blank or whitespace-only full name leaves the caption as "Ann".
            If cChr.FullName.Trim = "" Then
                Me.Text = cChr.Title
            Else
                Me.Text = cChr.Title & " (" & cChr.FullName & ")"
            End If

            If cProject.cFields.Bool("RightToLeft") Then
                cTextDirection.SetTextDirection(Me, RightToLeft.Yes)
            Else
                cTextDirection.SetTextDirection(Me, RightToLeft.No)
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub FormToData(ByVal cChr As clsCharacter)

        Try

            cChr.Title = txtShortName.Text
            cChr.Bio = txtBio.Text
            cChr.Goals = txtGoals.Text
            cChr.FullName = txtFullname.Text
            cChr.Notes = txtNotes.Text
            cChr.ImageFile = txtImageFile.Text
            cChr.DescText = txtDesc.Text
            cChr.AKA = txtAlternate.Text
            cChr.Tags = txtTags.Text
            ' Only optMajor is read, so any state other than Major checked is saved as minor.
            If optMajor.Checked = True Then
                cChr.Major = True
            Else
                cChr.Major = False
            End If
            ' StoreWindowSettings runs only if Save succeeds, so a failed save leaves the stored
            ' layout unchanged.
            cChr.Save()
            cSettingsW.StoreWindowSettings("EditChar", Me)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            ' Rethrows so that cmdSave_Click can leave the dialog open.
            Throw
        End Try
    End Sub

    Private Sub cmdClearPic_Click(sender As Object, e As EventArgs) Handles cmdClearPic.Click
        ' The old image is detached from the picture box before it is disposed, so the box never
        ' shows a disposed image. Clearing the path means the next save stores an empty ImageFile.
        Dim OldImage As Image = Image2.Image
        Image2.Image = Nothing
        If OldImage IsNot Nothing Then OldImage.Dispose()
        txtImageFile.Text = ""
    End Sub

    Private Sub Image2_Click(sender As Object, e As EventArgs) Handles Image2.Click

    End Sub
End Class
