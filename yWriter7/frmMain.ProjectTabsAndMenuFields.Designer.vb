Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents CreateTemplatetxtFileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RewriteAllLanguageFilesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExportSelectedScenesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmdSaveGoals As Button
    Friend WithEvents mnuChooseLang As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents ScenesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As ToolStripSeparator
    Friend WithEvents AppendYWriter5ProjectToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents QuickstartGuidePDFToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RecommendedBooksOnWritingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TabProjectChar As TabPage
    Friend WithEvents txtCharDesc As TextBox
    Friend WithEvents Splitter4 As Splitter
    Friend WithEvents TabProjectLoc As TabPage
    Friend WithEvents Splitter5 As Splitter
    Friend WithEvents txtLocDesc As TextBox
    Friend WithEvents TabProjectItem As TabPage
    Friend WithEvents Splitter6 As Splitter
    Friend WithEvents txtItemDesc As TextBox
    Friend WithEvents AddNewCharToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AddNewLocToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AddNewItemToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As ToolStripSeparator
    Friend WithEvents tsmAddNewItem As ToolStripMenuItem
    Friend WithEvents AddNewToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ctxListProjectChar As ContextMenuStrip
    Friend WithEvents AddNewCharToProject As ToolStripMenuItem
    Friend WithEvents ctxListProjectLoc As ContextMenuStrip
    Friend WithEvents AddNewLocationToProject As ToolStripMenuItem
    Friend WithEvents ctxListProjectItem As ContextMenuStrip
    Friend WithEvents AddNewItemToProject As ToolStripMenuItem
    Friend WithEvents CheckForBETAVersionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuSceneGrid As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator19 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As ToolStripSeparator
    Friend WithEvents SynopsisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator24 As ToolStripSeparator
    Friend WithEvents PrintAllNotesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator25 As ToolStripSeparator
    Friend WithEvents PrintScenesPerItemToolStripMenuItem As ToolStripMenuItem
End Class
