Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ProjectVariablesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator37 As ToolStripSeparator
    Friend WithEvents ConfigureSMTPServerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BackupToEmailToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ConfigureRecipientEmailToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToEbooktoChaptersToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExternalLinksToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator31 As ToolStripSeparator
    Friend WithEvents EditCustomExportersToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator38 As ToolStripSeparator
    Friend WithEvents ConfigureAlternativeBackupFolderToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents sepCollab As ToolStripSeparator
    Friend WithEvents TableLayoutNoteBar As TableLayoutPanel
    Friend WithEvents ToTextIndividualScenesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ctxRemoveSelectedChapters As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator41 As ToolStripSeparator
    Friend WithEvents EditCustomDictionaryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToEbookchaptersBodyOnlyToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CommandlineOptionsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ViewYWriter7SampleProjectZIPFileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AddChapterAfterSelectedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsmyWriterSettings As ToolStripMenuItem
    Friend WithEvents ShowAllSpellingMistakesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DisableDragOperationsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RemoveBlankLinesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExportContentRTFToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NextSceneWithOddNumberOfDoubleQuotesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ctxStartBackmatter As ToolStripMenuItem
    Friend WithEvents PrinomexLordeliaHowToWriteANovelToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AndroidIOSKindleVersionOutNowToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ShowCharacterAppearancesToolStripMenuItem As ToolStripMenuItem

    Friend WithEvents ctxCutChapters As ToolStripMenuItem
    Friend WithEvents ctxPasteChapters As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator40 As ToolStripSeparator
    Friend WithEvents ctxCutScenes As ToolStripMenuItem
    Friend WithEvents ctxPasteScenes As ToolStripMenuItem
End Class
