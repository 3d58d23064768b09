Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintScenesPerLocationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrintScenesPerCharacterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteOrphanScenesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenSettingsFolderToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SetReportWidthToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AutomaticallyAddItemsToScenesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AutomaticallyAddLocationsToScenesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AutomaticallyAddCharactersToScenesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToRTFToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrintsScenesPerTagToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrintCharactersPerTagToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrintLocationsPerTagToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrintItemsPerTagToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RestoreAutobackupToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RemoveFormattingFromAllScenesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrintSceneListToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenProjectFolderToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsmDailyLog As ToolStripMenuItem
    Friend WithEvents NewNoteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As ToolStripSeparator
    Friend WithEvents UseF5ToSwapForReplacementToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents YWriterWikiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As ToolStripSeparator
    Friend WithEvents tsmChapterReportsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuPrintSelectedChapters As ToolStripMenuItem
    Friend WithEvents mnuPrintChapterNotes As ToolStripMenuItem
    Friend WithEvents tsmSceneReportsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsmCharReportsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsmLocReportsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsmItemReportsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RenumberScenesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CombineSelectedScenesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ManualGermanHTMLToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsmExportSingleChapter As ToolStripMenuItem
    Friend WithEvents ExportForProofingMenuItem As ToolStripMenuItem
End Class
