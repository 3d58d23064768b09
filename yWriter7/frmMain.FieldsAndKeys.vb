' Holds the main form's project and child windows, tracks the current and displayed scene IDs, and
' handles the search shortcuts. F3 repeats the current find, going backward with Shift. F5
' replaces the last found text with the problem-word replacement in the found scene, then finds
' the next match. Ctrl-F opens the find window. Find options live in cFind, which this property
' only passes through.
Imports LibLorbeto
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibYW7

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Private WithEvents cProject As clsProject
    Private WithEvents Find As frmFind
    Private WithEvents ExternalSceneList As frmSceneList
    Private WithEvents Storyboard As frmStoryBoard
    Private WithEvents fSpellingMistakes As frmSpellingMistakes
    Private WithEvents fTheme As frmYWColours
    Private WithEvents Updater As frmUpdater

    Private Property CurrentFind As SJFind.FindOptions
        Get
            Return cFind.CurrentFind
        End Get
        Set(value As SJFind.FindOptions)
            cFind.CurrentFind = value
        End Set
    End Property

    Friend Property CurrentScID As Integer
        Get
            Return mvarCurrentScID
        End Get
        Set(value As Integer)
            mvarCurrentScID = value
        End Set
    End Property

    ''' <summary>
    ''' The scene shown in the tab; F5 redraws only when the edited scene is this one.
    ''' </summary>
    Friend Property TabDisplayedScID As Integer
        Get
            Return mvarTabDisplayedScID
        End Get
        Set(value As Integer)
            mvarTabDisplayedScID = value
        End Set
    End Property

    Friend Property ShowingChID As Integer

    ''' <summary>
    ''' Discarding a note edit just redisplays the stored note, dropping any typed changes.
    ''' </summary>
    Private Sub cmdDiscard_Click(eventSender As Object, eventArgs As EventArgs)
        DisplaySelectedNote()
    End Sub

    Private Sub cmdEdit_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdEditProjectNote.Click
        SetupNoteForEdit()
    End Sub

    Private Sub cmdNew_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdNewProjectNote.Click
        SetupNoteForNew()
    End Sub

    Private Sub frmMain_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Me.KeyDown
        Try
            'F3
            If eventArgs.KeyCode = Keys.F3 Then
                ' Stops the key from also reaching the focused control.
                eventArgs.SuppressKeyPress = True

                If eventArgs.Shift Then
                    CurrentFind.Direction = SJFind.SearchDirection.Previous
                Else
                    CurrentFind.Direction = SJFind.SearchDirection.Forward
                End If
                FindClicked()
            End If
            'F5
            If eventArgs.KeyCode = Keys.F5 Then
                eventArgs.SuppressKeyPress = True

                ' F5 needs an earlier search: a non-empty parsed search string and a positive
                ' found-scene ID.
                If (CurrentFind.SearchStringParsed = "") Or (SearchSceneID <= 0) Then
                    cLang.TransMsgBox("Please perform a search first")
                    Exit Sub
                End If

                ' The replacement text comes only from a problem word search.
                If ProblemWordReplacement = "" Then
                    cLang.TransMsgBox("Please run a problem word search before pressing replace")
                    Exit Sub
                End If

                ' If the found scene has since left the project, F5 does nothing.
                If cProject.Scenes.Contains(SearchSceneID) Then
                    Dim cScene = cProject.SceneByID(SearchSceneID)
                    ' A locked scene is open in its own window, so its markup is left alone.
                    If cScene.Locked Then
                        cLang.TransMsgBox("You must close the scene window first")
                        Exit Sub
                    Else
                        ' Replace changes every occurrence in the scene, not just the found one:
                        ' "very very" with "quite" becomes "quite quite".
                        cScene.Markup = cScene.Markup.Replace(CurrentFind.SearchStringParsed, ProblemWordReplacement)
                    End If
                    If cScene.ID = TabDisplayedScID Then
                        ' The flag makes DisplayCurrentScene redraw rather than keep the stale
                        ' view.
                        MainFormSubs.modMainDisplay.CurrentSceneNeedsRefresh = True
                        DisplayCurrentScene()
                    End If
                    ' Forward, so repeated F5 presses walk on through later matches.
                    CurrentFind.Direction = SJFind.SearchDirection.Forward
                    FindClicked()
                End If
            End If
            'Ctrl-F
            If eventArgs.KeyCode = Keys.F AndAlso eventArgs.Control Then
                ShowFind()
            End If

        Catch ex As Exception
            ' Errors are logged with this method's name instead of being raised.
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub SetupBasePath()

    End Sub
End Class
