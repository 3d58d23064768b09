Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()

        UseNewSceneList = False
        UseNewChapterList = False
        UpdatingSceneTab = False
        cProject = New LibYW7.clsProject()
        cFill = New clsFillList()
        colEditors = New LibLorbeto.clsCollection(Of frmEditor)()
        colSpareEditors = New LibLorbeto.clsCollection(Of frmEditor)()
        DragHandler = New LibLorbetoControls.CustomControls.clsDragDrop()
        GenEbookAndQuit = False
        GenEbookProfileName = ""
        GenPresetAndQuit = False
        GenPresetName = ""
        GenWithNoUI = False
        IgnoreFocusChange = True
        DraggingWhat = CType(99, LibYW7.eRecord)
        HighlightedScene = Rectangle.Empty
        HighlightedNote = Rectangle.Empty
        ProgName = LibLorbetoWin.App.App.ExeRoot
        RunOnExit = ""
        cFind = New LibLorbeto.SJFind.clsFind()
        ProblemWordReplacement = ""
        SearchChapterIndex = -1
        SearchSceneIndex = -1
        SearchSceneID = -1

        '  This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents ToolStripItemFind As ToolStripMenuItem
    Public WithEvents ToolStripItemFindNext As ToolStripMenuItem
    Public WithEvents ToolStripItemFindPrev As ToolStripMenuItem
    Public WithEvents mnubar3 As ToolStripSeparator
    Public WithEvents mnuGlobalReplace As ToolStripMenuItem
    Public WithEvents pbarxz As ToolStripSeparator
    Public WithEvents mnuFindAs As ToolStripMenuItem
    Public WithEvents mnuFindLy As ToolStripMenuItem
    Public WithEvents mnuFindIng As ToolStripMenuItem
    Public WithEvents mnuFindThen As ToolStripMenuItem
    Public WithEvents mnuFindTurned As ToolStripMenuItem
    Public WithEvents mnuFindGlanced As ToolStripMenuItem
    Public WithEvents mnuFindMuttered As ToolStripMenuItem
    Public WithEvents mnuFindSuddenly As ToolStripMenuItem
    Public WithEvents mnuFindLooked As ToolStripMenuItem
    Public WithEvents mnuPredefined As ToolStripMenuItem
    Public WithEvents _mnuUDW_0 As ToolStripMenuItem
    Public WithEvents mnuUD As ToolStripMenuItem
    Public WithEvents UseF3ToFindNext As ToolStripMenuItem
    Public WithEvents mnuNull As ToolStripMenuItem
    Public WithEvents mnuSearch As ToolStripMenuItem
    Public WithEvents mnuChapterNew As ToolStripMenuItem
    Public WithEvents mnuChapterMultiNew As ToolStripMenuItem
    Public WithEvents mnuEditChapter As ToolStripMenuItem
    Public WithEvents pbardash As ToolStripSeparator
    Public WithEvents mnuRenumber As ToolStripMenuItem
    Public WithEvents mnuRemoveChapter As ToolStripMenuItem
    Public WithEvents mnuChapters As ToolStripMenuItem
    Public WithEvents mnuAddScene As ToolStripMenuItem
    Public WithEvents mnuEditScene As ToolStripMenuItem
    Public WithEvents mnuAddMultiScenes As ToolStripMenuItem
    Public WithEvents pbarsc1 As ToolStripSeparator
    Public WithEvents mnuSetAllSceneFont As ToolStripMenuItem
    Public WithEvents mnuRemoveScene As ToolStripMenuItem
    Public WithEvents mnuScene As ToolStripMenuItem
    Public WithEvents mnuEditChar As ToolStripMenuItem
    Public WithEvents mnuAddCharToScene As ToolStripMenuItem
End Class
