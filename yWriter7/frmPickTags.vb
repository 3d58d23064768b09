' Dialog that shows a list of tags and collects the ones the user selects. The constructor fills
' the list through FillTags, skipping blank entries. OK appends the selected items to
' colPickedTags and Cancel adds nothing, and both hide the form so the caller can read that
' collection afterwards.
Option Explicit On
Imports LibLorbeto
Imports LibLorbetoWin.Globals

Public Class frmPickTags

    Public Cancelled As Boolean

    Public colPickedTags As New clsCollection(Of String)

    Public Sub New(ByVal colTags As clsCollection(Of String))
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        FillTags(colTags)
    End Sub

    Public Sub FillTags(ByVal colTags As clsCollection(Of String))

        ' Clears the list first, so calling this again replaces the tags rather than adding to
        ' them.
        ListTags.Items.Clear()
        Dim st As String
        For Each st In colTags
            If st.Trim <> "" Then
                ListTags.Items.Add(st)
            End If
        Next
    End Sub

    Private Sub txtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCancel.Click
        Me.Hide()
    End Sub

    Private Sub txtOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOK.Click
        Dim st As String
        For Each st In ListTags.SelectedItems
            If st.Trim <> "" Then
                ' Each tag is both the item and its key. The collection is never cleared, so picks
                ' from repeated OK clicks accumulate.
                colPickedTags.Add(st, st, Nothing, Nothing)
            End If
        Next

        Me.Hide()

    End Sub

    Private Sub frmPickTags_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yWriter7ico
        cFormFont.SetFormFont(Me, cUIFont.UIFont)

        If cLang.CurrentLanguage <> "English" Then
            ' The window title is translated here in addition to the controls.
            Me.Text = cLang.GetTranslation(Me.Text)
            cLang.TranslateForm(Me)
        End If
    End Sub
End Class
