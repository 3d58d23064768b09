Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator39 As ToolStripSeparator
    Friend WithEvents SceneTypeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ctxSetSceneTypeNormal As ToolStripMenuItem
    Friend WithEvents ctxSetSceneTypeTodo As ToolStripMenuItem
    Friend WithEvents ctxSetSceneTypeNotes As ToolStripMenuItem
    Friend WithEvents ctxSetSceneTypeUnused As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator43 As ToolStripSeparator
    Friend WithEvents ChapterTypeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ctxSetChapterTypeNormal As ToolStripMenuItem
    Friend WithEvents ctxSetChapterTypeNotes As ToolStripMenuItem
    Friend WithEvents ctxSetChapterTypeTodo As ToolStripMenuItem
    Friend WithEvents ctxSetChapterTypeUnused As ToolStripMenuItem
    Friend WithEvents ctxCopyProjectChar As ToolStripMenuItem
    Friend WithEvents ctxPasteProjectChar As ToolStripMenuItem
    Friend WithEvents ctxCopyProjectLoc As ToolStripMenuItem
    Friend WithEvents ctxPasteProjectLoc As ToolStripMenuItem
    Friend WithEvents ctxCopyProjectItems As ToolStripMenuItem
    Friend WithEvents ctxPasteProjectItems As ToolStripMenuItem
    Friend WithEvents ctxCopySceneThings2 As ToolStripMenuItem
    Friend WithEvents ctxPasteSceneThings2 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator42 As ToolStripSeparator
    Friend WithEvents ctxCopySceneThings As ToolStripMenuItem
    Friend WithEvents ctxPasteSceneThings As ToolStripMenuItem
    Friend WithEvents ctxCopyProjectNote As ToolStripMenuItem
    Friend WithEvents ctxPasteProjectNote As ToolStripMenuItem
    Friend WithEvents PrintSceneListWithTagsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TimerHandleQ As System.Windows.Forms.Timer
    Friend WithEvents ctxChapMarkStart As ToolStripMenuItem
    Friend WithEvents tsbEnableRefresh As ToolStripSplitButton
    Friend WithEvents tssUpdateCount As ToolStripStatusLabel
    Friend WithEvents ThemeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EnableExtraLoggingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator44 As ToolStripSeparator
    Friend WithEvents mnuCopyFirstLineToDesc As ToolStripMenuItem
    Friend WithEvents mnuToSelectedScenesDesc As ToolStripMenuItem
    Friend WithEvents mnuToSelectedChaptersDesc As ToolStripMenuItem
    Friend WithEvents mnuToAllScenesDesc As ToolStripMenuItem
    Friend WithEvents mnuSelectedHighlights As ToolStripMenuItem
    Friend WithEvents tsmRemoveBlankLines As ToolStripMenuItem
    Friend WithEvents SJLProjectItems As LibLorbetoControls.CustomControls.SJList
End Class
