Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ImportProofedChaptersMenuItem As ToolStripMenuItem
    Friend WithEvents ToEbookToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsmCopyChapters As ToolStripMenuItem
    Friend WithEvents tsmPasteChapters As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator28 As ToolStripSeparator
    Friend WithEvents DuplicateWordsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsbExportToLaTeX As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator30 As ToolStripSeparator
    Friend WithEvents KeyboardShortcutsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSepLinks As ToolStripSeparator
    Friend WithEvents ToolStripSeparator32 As ToolStripSeparator
    Friend WithEvents ProjectNotesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LaTeXHelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EbookHelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LikeYWriterOnFacebookToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ctxScenesToClipboard As ToolStripMenuItem
    Friend WithEvents ctxPasteScenesFromClipboard As ToolStripMenuItem
    Friend WithEvents mnuCopyFirstLineToSceneTitle As ToolStripMenuItem
    Friend WithEvents mnuToSelectedScenesTitle As ToolStripMenuItem
    Friend WithEvents mnuToSelectedChaptersTitle As ToolStripMenuItem
    Friend WithEvents mnuToAllScenesTitle As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator33 As ToolStripSeparator
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ctxEndFrontmatter As ToolStripMenuItem
    Friend WithEvents tssProgress As ToolStripProgressBar
    Friend WithEvents PrinomexLordeliaOnTwitterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsbCreateScenesAndChaptersFromScene As ToolStripMenuItem
    Friend WithEvents ApplyOutlineToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ForceWordcountToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenContainingFolderToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DuplicateThisSceneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator34 As ToolStripSeparator
    Friend WithEvents tsmExportRTFChapters As ToolStripMenuItem
    Friend WithEvents RegisterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator35 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator36 As ToolStripSeparator
    Friend WithEvents GlobalVariablesToolStripMenuItem As ToolStripMenuItem
End Class
