Partial Class frmEditor
    Inherits System.Windows.Forms.Form

    Friend WithEvents ctxCopyObjects As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxPasteObjects As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChooseDictionariesToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbPrevError As Windows.Forms.ToolStripButton
    Friend WithEvents tsbNextError As Windows.Forms.ToolStripButton
    Friend WithEvents tsbOnePointTwoSpacing As Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelDescAlt As Windows.Forms.Panel
    Friend WithEvents EditorSettingsToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label8 As Windows.Forms.Label
    Friend WithEvents TabControlDebug As Windows.Forms.TabControl
    Friend WithEvents TabPageDebugMarkup As Windows.Forms.TabPage
    Friend WithEvents TabPageDebugRawRTF As Windows.Forms.TabPage
    Friend WithEvents TabPageDebugGeneratedRTF As Windows.Forms.TabPage
    Friend WithEvents TabPageDebugPlainText As Windows.Forms.TabPage
    Friend WithEvents SetupHighlightColoursToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpellingCharacterLocationItemColoursToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddAsAlternateToToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelExporterTag As Windows.Forms.Panel
    Friend WithEvents ListActiveTags As Windows.Forms.ListBox
    Friend WithEvents chkExporterTagPresent As Windows.Forms.CheckBox
    Friend WithEvents PanelAllTags As Windows.Forms.Panel
    Friend WithEvents ListAllTags As Windows.Forms.ListBox
    Friend WithEvents Label14 As Windows.Forms.Label
    Friend WithEvents Label16 As Windows.Forms.Label
    Friend WithEvents PanelTagSelection As Windows.Forms.Panel
    Friend WithEvents Label17 As Windows.Forms.Label
    Friend WithEvents IncludesToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListCharUsed As LibLorbetoControls.CustomControls.SJList
    Friend WithEvents ListCharAll As LibLorbetoControls.CustomControls.SJList
    Friend WithEvents ListLocUsed As LibLorbetoControls.CustomControls.SJList
    Friend WithEvents ListLocAll As LibLorbetoControls.CustomControls.SJList
    Friend WithEvents ListItemsUsed As LibLorbetoControls.CustomControls.SJList
End Class
