' Shows the project's scenes in a grid, one row per scene, holding the title of the scene's
' chapter. The constructor subscribes to the project's DidSomething event and fills the grid at
' once. A close notification for no record unhooks the form, stores its window settings and hides
' it. Every other update is queued, and ProcessQueue applies the queue by record type and then
' empties it. Window placement is read on load and stored on close, both under the "SceneGrid"
' key.
Imports LibLorbeto
Imports LibLorbeto.XMLClasses
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibYW7

Public Class frmSceneGrid
    Inherits Form
    Private cProject As clsProject
    Private colUpdateQ As New clsCollection(Of ProjectUpdate)
    ''' <summary>
    ''' The handler is attached before FillList runs. DeleteHandlers must later remove it, or the
    ''' project's event keeps a reference to this form after it closes.
    ''' </summary>
    Public Sub New(ProjectClass As clsProject)
        MyBase.New
        Me.InitializeComponent
        cProject = ProjectClass
        AddHandler cProject.DidSomething, AddressOf Me.cProject_DidSomething
        FillList()
    End Sub
    Private Sub DeleteHandlers()
        RemoveHandler cProject.DidSomething, AddressOf Me.cProject_DidSomething
    End Sub
    ''' <summary>
    ''' Updates for no record act at once, and only Closed does anything. All others are queued as
    ''' they are. The cast means they must really be ProjectUpdate objects.
    ''' </summary>
    Private Sub cProject_DidSomething(Update As IProjectUpdate)
        Select Case Update.ToWhat
            Case eRecord.None
                Select Case Update.DidWhat
                    Case eDidWhat.Closed
                        Me.DeleteHandlers
                        Me.SaveFormSettings
                        Me.Hide
                End Select
            Case Else
                Me.colUpdateQ.Add(CType(Update, ProjectUpdate), "", Nothing, Nothing)
        End Select
    End Sub
    ''' <summary>
    ''' Queued updates run in arrival order. Updates of record types other than chapter, character
    ''' and scene are dropped when the queue is cleared. Clearing after the loop avoids changing the
    ''' collection while it is being enumerated.
    ''' </summary>
    Sub ProcessQueue()
        For Each u As ProjectUpdate In Me.colUpdateQ
            Select Case u.ToWhat
                Case eRecord.Chapter : ChapterEvent(u)
                Case eRecord.Character : CharacterEvent(u)
                Case eRecord.Scene : SceneEvent(u)
            End Select
        Next
        Me.colUpdateQ.Clear()
    End Sub
    Private Sub ChapterEvent(Update As IProjectUpdate)
        Select Case Update.DidWhat
            Case eDidWhat.Added : AddedNewChapter(Update.ID)
        End Select
    End Sub
    Private Sub SceneEvent(Update As IProjectUpdate)
        Select Case Update.DidWhat
            Case eDidWhat.Added : AddedNewScene(Update.ID)
            Case eDidWhat.Saved, eDidWhat.SavedLast : SavedScene(Update.ID)
        End Select
    End Sub
    Private Sub CharacterEvent(Update As IProjectUpdate)
        SavedChar(Update.ID)
    End Sub
    ''' <summary>
    ''' The form is translated only when the current language is not English. Window settings are
    ''' read last, after the font and text are set.
    ''' </summary>
    Private Sub frmSceneGrid_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yWriter7ico
        Globals.cFormFont.SetFormFont(Me, Globals.cUIFont.UIFont)
        'set UI font for mne personal preference
        If LibLorbetoWin.Globals.modGlobals.cLang.CurrentLanguage <> "English" Then
            Me.Text = LibLorbetoWin.Globals.modGlobals.cLang.GetTranslation(Me.Text)
            LibLorbetoWin.Globals.modGlobals.cLang.TranslateForm(Me)
        End If
        Globals.cSettingsW.ReadWindowSettings("SceneGrid", Me, True)
    End Sub


    ''' <summary>
    ''' Scenes are fetched by 1-based index from 1 to SceneCount within each chapter, so rows follow
    ''' chapter order and then scene order. For chapters with 2 and 3 scenes this gives five rows.
    ''' An exception stops the fill, and the rows added so far remain.
    ''' </summary>
    Private Sub FillList()
        Try
            DataGridView1.Rows.Clear()
            For Each ch As clsChapter In Me.cProject.Chapters
                For i = 1 To ch.SceneCount
                    Dim sc As clsScene = cProject.SceneByChIDAndIndex(ch.ID, i)
                    Dim row As DataGridViewRow = SceneToRow(sc)
                    If row IsNot Nothing Then
                        DataGridView1.Rows.Add(row)
                    End If
                Next
            Next
        Catch ex As Exception
            LibLorbetoWin.Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())

        End Try
    End Sub
    ''' <summary>
    ''' Returns Nothing if any step throws, for example when the chapter lookup fails. FillList
    ''' skips such results.
    ''' </summary>
    Private Function SceneToRow(Scene As clsScene) As DataGridViewRow
        SceneToRow = Nothing
        Try
            Dim row As New DataGridViewRow()
            Dim cellChapter As New DataGridViewTextBoxCell
            cellChapter.Value = Me.cProject.ChapterByID(Scene.BelongsToChID).Title
            row.Cells.Add(cellChapter)
            Return row
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the whole grid rather than inserting a row, so the chapter-then-scene order is
    ''' kept.
    ''' </summary>
    Private Sub AddedNewChapter(ID As Integer)
        FillList()
    End Sub
    Private Sub AddedNewScene(ID As Integer)
        FillList()
    End Sub
    Private Sub SavedScene(ID As Integer)
        Dim l As DataGridViewRow = SceneToRow(cProject.SceneByID(ID))
    End Sub
    Private Sub SavedChar(ID As Integer)
    End Sub
    ''' <summary>
    ''' Performs the same cleanup as the Closed notification, but does not hide the form.
    ''' </summary>
    Private Sub frmSceneGrid_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.DeleteHandlers()
        Me.SaveFormSettings()
    End Sub
    Private Sub SaveFormSettings()
        Globals.cSettingsW.StoreWindowSettings("SceneGrid", Me)
    End Sub
End Class
