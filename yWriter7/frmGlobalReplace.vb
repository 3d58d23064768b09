' Replaces one piece of text with another everywhere in a project: in each scene's markup,
' description, title and notes, and in each chapter's description. It then reports how many
' matches it replaced. The OK handler first rereads the case and whole-word checkboxes. It stops
' if any scene is locked by an edit window, then asks for confirmation. It then builds a single
' regex from the escaped search text, with an inline case option and optional word-boundary
' groups. Only the project object passed to the constructor is changed.
Option Strict Off
Option Explicit On

Imports LibLorbeto.Compat
Imports LibLorbetoWin.Globals.modGlobals
Imports LibYW7.modLockUnlock
Imports System.Text.RegularExpressions
Imports LibYW7

Friend Class frmGlobalReplace
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These flags cache the checkbox states. The OK handler rereads both before it uses them.
    ''' </summary>
    Private Sensitive As Boolean
    Private WholeWord As Boolean
    Private cProject As clsProject

    Public Sub New(ProjectClass As clsProject)
        MyBase.New()
        InitializeComponent()
        cProject = ProjectClass
    End Sub

    Private Sub chkCaseSensitive_CheckStateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles chkCaseSensitive.CheckStateChanged
        ReadCaseSensitive()
    End Sub

    Private Sub cmdExit_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim oneScene As clsScene
        Dim oneChapter As clsChapter
        Dim Howmany As Integer
        Dim Match As Text.RegularExpressions.MatchCollection
        Dim Criteria, x, y, z As String

        ReadCaseSensitive()
        ReadWholeWord()

        Howmany = 0
        x = txtLookfor.Text
        y = txtReplaceWith.Text
        ' An empty search pattern would match at every position, so the handler exits without any
        ' message.
        If x = "" Then Exit Sub

        If AnyScenesLocked(cProject) Then
            cLang.TransMsgBox("Global search/replace cancelled. One or more scenes are open in edit windows.")
            Exit Sub
        End If

        If MsgBox("Go ahead and replace " & x & " with " & y & " throughout your entire project? (No undo!)", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        ' The inline option travels inside the pattern string. (?i) ignores case and (?-i) turns
        ' that off again, so the same setting reaches every Matches and Replace call.
        z = "(?i)"
        If Sensitive Then z = "(?-i)"
        ' Escaping makes the search literal: "a.b" becomes "a\.b" and no longer matches "axb".
        x = Regex.Escape(x)
        ' In .NET replacement strings, $ starts a substitution such as $1. Doubling it keeps it
        ' literal, so typing "$5" inserts "$5".
        y = y.Replace("$", "$$")
        Dim z1 As String = ""
        Dim z2 As String = ""
        ' With whole word set, "cat" gives (?i)(\b)(cat)(\b), so the "cat" inside "concatenate" is
        ' left alone. The added groups never reach the output, because the replacement no longer
        ' holds any group reference.
        If WholeWord Then
            z1 = "(\b)("
            z2 = ")(\b)"
        End If
        Criteria = z & z1 & x & z2

        cSubs.BusyMouse()
        Try

            ' Each field is counted with Matches and then rewritten with the same pattern, so the
            ' total equals the number of replacements. The edits go straight into the scene
            ' objects.
            For Each oneScene In cProject.Scenes
                Match = Regex.Matches(oneScene.Markup, Criteria)
                Howmany += Match.Count
                oneScene.Markup = Regex.Replace(oneScene.Markup, Criteria, y)
                Match = Regex.Matches(oneScene.DescText, Criteria)
                Howmany += Match.Count
                oneScene.DescText = Regex.Replace(oneScene.DescText, Criteria, y)
                Match = Regex.Matches(oneScene.Title, Criteria)
                Howmany += Match.Count
                oneScene.Title = Regex.Replace(oneScene.Title, Criteria, y)
                Match = Regex.Matches(oneScene.Notes, Criteria)
                Howmany += Match.Count
                oneScene.Notes = Regex.Replace(oneScene.Notes, Criteria, y)
            Next oneScene

            For Each oneChapter In cProject.Chapters
                Match = Regex.Matches(oneChapter.DescText, Criteria)
                Howmany += Match.Count
                oneChapter.DescText = Regex.Replace(oneChapter.DescText, Criteria, y)
            Next oneChapter

            ' The busy cursor is reset on both the success path and the error path.
            cSubs.NormalMouse()

            cLang.TransMsgBox("Replaced @1@ occurrences", MsgBoxStyle.ApplicationModal, "", Howmany.ToString)
        Catch ex As Exception
            cSubs.NormalMouse()
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            ' Details of the original exception go only to the log. The caller gets this generic
            ' message.
            Throw New Exception("Error during global search/replace. Please check the log for more info.")
        End Try

    End Sub

    Private Sub frmGlobalReplace_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            Icon = My.Resources.yWriter7ico
            ' Translation runs only when the current language is not English.
            If Not cLang.CurrentLanguage = "English" Then
                cLang.TranslateForm(Me)
            End If
            cFormFont.SetFormFont(Me, cUIFont.UIFont)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub txtLookfor_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtLookfor.Enter
        txtLookfor.SelectAll()
    End Sub

    Private Sub txtReplaceWith_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtReplaceWith.Enter
        txtReplaceWith.SelectAll()
    End Sub

    Private Sub ReadCaseSensitive()
        If chkCaseSensitive.CheckState = CheckState.Checked Then
            Sensitive = True
        Else
            Sensitive = False
        End If
    End Sub

    Private Sub ReadWholeWord()
        If chkWholeWordOnly.CheckState = CheckState.Checked Then
            WholeWord = True
        Else
            WholeWord = False
        End If
    End Sub

    Private Sub chkWholeWordOnly_CheckedChanged(sender As Object, e As EventArgs) Handles chkWholeWordOnly.CheckedChanged
        ReadWholeWord()
        ' The warning label is visible only while whole-word matching is off.
        If WholeWord Then
            lblWarning.Visible = False
        Else
            lblWarning.Visible = True
        End If
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        MsgBox("This routine will not replace words with formatting in the middle of them - e.g. a word which is half bold and half regular text.", MsgBoxStyle.ApplicationModal)
    End Sub
End Class
