Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure(s) is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        mnuConvYW2Scn.Text = "Convert yWriter2 Scene"
        tsbCreateScenesAndChaptersFromScene.Name = "tsbCreateScenesAndChaptersFromScene"
        tsbCreateScenesAndChaptersFromScene.Size = New Size(381, 24)
        tsbCreateScenesAndChaptersFromScene.Text = "Create scenes and chapters from outline"
        ToolStripSeparator12.Name = "ToolStripSeparator12"
        ToolStripSeparator12.Size = New Size(378, 6)
        ctxScenesToClipboard.Name = "ctxScenesToClipboard"
        ctxScenesToClipboard.Size = New Size(381, 24)
        ctxScenesToClipboard.Text = "Copy scene(s) for pasting into another project"
        ctxPasteScenesFromClipboard.Name = "ctxPasteScenesFromClipboard"
        ctxPasteScenesFromClipboard.Size = New Size(381, 24)
        ctxPasteScenesFromClipboard.Text = "Paste scene(s) from another project"
        ctxChapters.ImageScalingSize = New Size(20, 20)
        ctxChapters.Items.AddRange(New ToolStripItem(){ctxCutChapters, ctxPasteChapters, mnuExportSelectedChapters, ToolStripSeparator22, ctxChapNew, ctxChapEdit, ToolStripSeparator5, ctxRemoveSelectedChapters, ToolStripSeparator41, ChapterTypeToolStripMenuItem, ToolStripSeparator40, tsmCopyChapters, tsmPasteChapters, ToolStripSeparator47, tsmNewSection, ToolStripSeparator11, tsmMarkAs})
        ctxChapters.Name = "ctxChapters"
        ctxChapters.Size = New Size(413, 304)
        ctxCutChapters.Name = "ctxCutChapters"
        ctxCutChapters.Size = New Size(412, 24)
        ctxCutChapters.Text = "Cut selected chapter(s) (Ctrl+X)"
        ctxPasteChapters.Name = "ctxPasteChapters"
        ctxPasteChapters.Size = New Size(412, 24)
        ctxPasteChapters.Text = "Paste chapters (Ctrl+V)"
        mnuExportSelectedChapters.DropDownItems.AddRange(New ToolStripItem(){ToRTFToolStripMenuItem, ToDocXToolStripMenuItem})
        mnuExportSelectedChapters.Name = "mnuExportSelectedChapters"
        mnuExportSelectedChapters.Size = New Size(412, 24)
        mnuExportSelectedChapters.Text = "Export Selected Chapter(s)"
        ToRTFToolStripMenuItem.Name = "ToRTFToolStripMenuItem"
        ToRTFToolStripMenuItem.Size = New Size(134, 24)
        ToRTFToolStripMenuItem.Text = "To RTF"
        ToDocXToolStripMenuItem.Name = "ToDocXToolStripMenuItem"
        ToDocXToolStripMenuItem.Size = New Size(134, 24)
        ToDocXToolStripMenuItem.Text = "To DocX"
        ToolStripSeparator22.Name = "ToolStripSeparator22"
        ToolStripSeparator22.Size = New Size(409, 6)
        ctxChapNew.Name = "ctxChapNew"
        ctxChapNew.Size = New Size(412, 24)
        ctxChapNew.Text = "Create new chapter"
        ctxChapEdit.Name = "ctxChapEdit"
        ctxChapEdit.Size = New Size(412, 24)
        ctxChapEdit.Text = "Edit selected chapter"
        ToolStripSeparator5.Name = "ToolStripSeparator5"
        ToolStripSeparator5.Size = New Size(409, 6)
        ctxRemoveSelectedChapters.Name = "ctxRemoveSelectedChapters"
        ctxRemoveSelectedChapters.Size = New Size(412, 24)
        ctxRemoveSelectedChapters.Text = "Remove selected chapter(s)"
        ToolStripSeparator41.Name = "ToolStripSeparator41"
        ToolStripSeparator41.Size = New Size(409, 6)
        ChapterTypeToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem(){ctxSetChapterTypeNormal, ctxSetChapterTypeNotes, ctxSetChapterTypeTodo, ctxSetChapterTypeUnused})
        ChapterTypeToolStripMenuItem.Name = "ChapterTypeToolStripMenuItem"
        ChapterTypeToolStripMenuItem.Size = New Size(412, 24)
        ChapterTypeToolStripMenuItem.Text = "Chapter Type"
        ctxSetChapterTypeNormal.Name = "ctxSetChapterTypeNormal"
        ctxSetChapterTypeNormal.Size = New Size(128, 24)
        ctxSetChapterTypeNormal.Text = "Normal"
        ctxSetChapterTypeNotes.Name = "ctxSetChapterTypeNotes"
        ctxSetChapterTypeNotes.Size = New Size(128, 24)
        ctxSetChapterTypeNotes.Text = "Notes"
        ctxSetChapterTypeTodo.Name = "ctxSetChapterTypeTodo"
        ctxSetChapterTypeTodo.Size = New Size(128, 24)
        ctxSetChapterTypeTodo.Text = "Todo"
        ctxSetChapterTypeUnused.Name = "ctxSetChapterTypeUnused"
        ctxSetChapterTypeUnused.Size = New Size(128, 24)
        ctxSetChapterTypeUnused.Text = "Unused"
        ToolStripSeparator40.Name = "ToolStripSeparator40"
        ToolStripSeparator40.Size = New Size(409, 6)
        tsmCopyChapters.Name = "tsmCopyChapters"
        tsmCopyChapters.Size = New Size(412, 24)
        tsmCopyChapters.Text = "Copy to Clipboard for pasting into another project"
        tsmCopyChapters.ToolTipText = "Copy the selected chapters to the clipboard"
        tsmPasteChapters.Name = "tsmPasteChapters"
        tsmPasteChapters.Size = New Size(412, 24)
        tsmPasteChapters.Text = "Paste chapters copied from another project"
        tsmPasteChapters.ToolTipText = "Paste chapters into this project"
        ToolStripSeparator47.Name = "ToolStripSeparator47"
        ToolStripSeparator47.Size = New Size(409, 6)
        tsmNewSection.Name = "tsmNewSection"
        tsmNewSection.Size = New Size(412, 24)
        tsmNewSection.Text = "Toggle new section"
        ToolStripSeparator11.Name = "ToolStripSeparator11"
        ToolStripSeparator11.Size = New Size(409, 6)
        tsmMarkAs.DropDownItems.AddRange(New ToolStripItem(){ctxEndFrontmatter, ctxChapMarkStart, ctxChapMarkMiddle, ctxChapMarkEnd, ctxStartBackmatter})
        tsmMarkAs.Name = "tsmMarkAs"
        tsmMarkAs.Size = New Size(412, 24)
        tsmMarkAs.Text = "Mark as ..."
        ctxEndFrontmatter.Name = "ctxEndFrontmatter"
        ctxEndFrontmatter.Size = New Size(309, 24)
        ctxEndFrontmatter.Text = "Mark as last chapter of frontmatter"
        ctxEndFrontmatter.ToolTipText = "Indicates the last chapter of the introduction, TOC, copyright page, etc"
        ctxChapMarkStart.Name = "ctxChapMarkStart"
        ctxChapMarkStart.Size = New Size(309, 24)
        ctxChapMarkStart.Text = "Mark as start of novel"
        ctxChapMarkMiddle.Name = "ctxChapMarkMiddle"
        ctxChapMarkMiddle.Size = New Size(309, 24)
        ctxChapMarkMiddle.Text = "Mark as start of middle section"
        ctxChapMarkEnd.Name = "ctxChapMarkEnd"
        ctxChapMarkEnd.Size = New Size(309, 24)
        ctxChapMarkEnd.Text = "Mark as start of end section"
        ctxStartBackmatter.Name = "ctxStartBackmatter"
        ctxStartBackmatter.Size = New Size(309, 24)
        ctxStartBackmatter.Text = "Mark as first chapter of backmatter"
        ctxNotes.ImageScalingSize = New Size(20, 20)
        ctxNotes.Items.AddRange(New ToolStripItem(){NewNoteToolStripMenuItem, ctxCopyProjectNote, ctxPasteProjectNote, ToolStripSeparator26, PrintSelectedNotesToolStripMenuItem, PrintAllNotesToolStripMenuItem, ToolStripSeparator24, DeleteNoteToolStripMenuItem})
        ctxNotes.Name = "ctxNotes"
        ctxNotes.Size = New Size(232, 160)
        NewNoteToolStripMenuItem.Name = "NewNoteToolStripMenuItem"
        NewNoteToolStripMenuItem.Size = New Size(231, 24)
        NewNoteToolStripMenuItem.Text = "New"
        ctxCopyProjectNote.Name = "ctxCopyProjectNote"
        ctxCopyProjectNote.Size = New Size(231, 24)
        ctxCopyProjectNote.Text = "Copy"
        ctxPasteProjectNote.Name = "ctxPasteProjectNote"
        ctxPasteProjectNote.Size = New Size(231, 24)
        ctxPasteProjectNote.Text = "Paste to project"
        ToolStripSeparator26.Name = "ToolStripSeparator26"
        ToolStripSeparator26.Size = New Size(228, 6)
        PrintSelectedNotesToolStripMenuItem.Name = "PrintSelectedNotesToolStripMenuItem"
        PrintSelectedNotesToolStripMenuItem.Size = New Size(231, 24)
        PrintSelectedNotesToolStripMenuItem.Text = "Print selected note(s)"
        PrintAllNotesToolStripMenuItem.Name = "PrintAllNotesToolStripMenuItem"
        PrintAllNotesToolStripMenuItem.Size = New Size(231, 24)
        PrintAllNotesToolStripMenuItem.Text = "Print all notes"
        ToolStripSeparator24.Name = "ToolStripSeparator24"
        ToolStripSeparator24.Size = New Size(228, 6)
        DeleteNoteToolStripMenuItem.Name = "DeleteNoteToolStripMenuItem"
        DeleteNoteToolStripMenuItem.Size = New Size(231, 24)
        DeleteNoteToolStripMenuItem.Text = "Delete selected note(s)"
        TabControlScene.Controls.Add(tabSceneContent)
        TabControlScene.Controls.Add(tabSceneDescription)
        TabControlScene.Controls.Add(tabSceneCharacters)
        TabControlScene.Controls.Add(tabSceneLocations)
        TabControlScene.Controls.Add(tabSceneItems)
        TabControlScene.Controls.Add(tabSceneNotes)
        TabControlScene.Controls.Add(tabSceneGoals)
        TabControlScene.Dock = DockStyle.Bottom
        TabControlScene.HotTrack = True
        TabControlScene.ImageList = ImageList1
        TabControlScene.Location = New Point(0, 327)
        TabControlScene.Margin = New Padding(2, 1, 2, 1)
        TabControlScene.Name = "TabControlScene"
        TabControlScene.SelectedIndex = 0
        TabControlScene.Size = New Size(791, 183)
        TabControlScene.TabIndex = 6
        tabSceneContent.BackColor = SystemColors.Window
        tabSceneContent.Controls.Add(txtBody)
        tabSceneContent.ForeColor = Color.Transparent
        tabSceneContent.Location = New Point(4, 29)
        tabSceneContent.Margin = New Padding(2, 1, 2, 1)
        tabSceneContent.Name = "tabSceneContent"
        tabSceneContent.Padding = New Padding(2, 1, 2, 1)
        tabSceneContent.Size = New Size(783, 150)
        tabSceneContent.TabIndex = 1
        tabSceneContent.Tag = "Content"
        tabSceneContent.Text = "Content"
        tabSceneDescription.BackColor = SystemColors.Window
        tabSceneDescription.Controls.Add(txtDesc)
        tabSceneDescription.ForeColor = Color.Transparent
        tabSceneDescription.Location = New Point(4, 29)
        tabSceneDescription.Margin = New Padding(2, 1, 2, 1)
        tabSceneDescription.Name = "tabSceneDescription"
        tabSceneDescription.Padding = New Padding(2, 1, 2, 1)
        tabSceneDescription.Size = New Size(783, 150)
        tabSceneDescription.TabIndex = 0
        tabSceneDescription.Tag = "Description"
        tabSceneDescription.Text = "Description"
        tabSceneCharacters.Controls.Add(TableLayoutPanel4)
        tabSceneCharacters.ForeColor = Color.Transparent
        tabSceneCharacters.Location = New Point(4, 29)
        tabSceneCharacters.Margin = New Padding(2, 1, 2, 1)
        tabSceneCharacters.Name = "tabSceneCharacters"
        tabSceneCharacters.Padding = New Padding(2, 1, 2, 1)
        tabSceneCharacters.Size = New Size(783, 150)
        tabSceneCharacters.TabIndex = 2
        tabSceneCharacters.Tag = "Characters"
        tabSceneCharacters.Text = "Characters"
        tabSceneCharacters.UseVisualStyleBackColor = True
        TableLayoutPanel4.ColumnCount = 2
        TableLayoutPanel4.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50F))
        TableLayoutPanel4.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50F))
        TableLayoutPanel4.Controls.Add(SJLCharAll, 1, 0)
        TableLayoutPanel4.Controls.Add(SJLCharUsed, 0, 0)
        TableLayoutPanel4.Dock = DockStyle.Fill
        TableLayoutPanel4.Location = New Point(2, 1)
        TableLayoutPanel4.Margin = New Padding(2, 1, 2, 1)
        TableLayoutPanel4.Name = "TableLayoutPanel4"
        TableLayoutPanel4.RowCount = 1
        TableLayoutPanel4.RowStyles.Add(New RowStyle(SizeType.Percent, 100F))
        TableLayoutPanel4.RowStyles.Add(New RowStyle(SizeType.Absolute, 154F))
        TableLayoutPanel4.Size = New Size(779, 148)
        TableLayoutPanel4.TabIndex = 32
        SJLCharAll.AccessibleRole = AccessibleRole.List
        SJLCharAll.AllowDrop = True
        SJLCharAll.ContextMenuStrip = ctxSJLRC
        SJLCharAll.Dock = DockStyle.Fill
        SJLCharAll.FocusedItem = Nothing
        SJLCharAll.FocusedRow = Nothing
        SJLCharAll.FocusFrameColor = SystemColors.GrayText
        SJLCharAll.HighlightBG = Color.FromArgb(CByte(225), CByte(225), CByte(225))
        SJLCharAll.HighlightFG = Color.FromArgb(CByte(125), CByte(125), CByte(125))
        SJLCharAll.IconResource = Nothing
        SJLCharAll.Location = New Point(393, 5)
        SJLCharAll.Margin = New Padding(4, 5, 4, 5)
        SJLCharAll.Name = "SJLCharAll"
        SJLCharAll.RowPadding = 2.0!
        SJLCharAll.Size = New Size(382, 138)
        SJLCharAll.TabIndex = 0
        SJLCharUsed.AccessibleRole = AccessibleRole.List
        SJLCharUsed.AllowDrop = True
        SJLCharUsed.ContextMenuStrip = ctxSJLRC
        SJLCharUsed.Dock = DockStyle.Fill
        SJLCharUsed.FocusedItem = Nothing
        SJLCharUsed.FocusedRow = Nothing
        SJLCharUsed.FocusFrameColor = SystemColors.GrayText
        SJLCharUsed.HighlightBG = Color.FromArgb(CByte(225), CByte(225), CByte(225))
        SJLCharUsed.HighlightFG = Color.FromArgb(CByte(125), CByte(125), CByte(125))
        SJLCharUsed.IconResource = Nothing
        SJLCharUsed.Location = New Point(4, 5)
        SJLCharUsed.Margin = New Padding(4, 5, 4, 5)
        SJLCharUsed.Name = "SJLCharUsed"
        SJLCharUsed.RowPadding = 2.0!
        SJLCharUsed.Size = New Size(381, 138)
        SJLCharUsed.TabIndex = 0
        tabSceneLocations.BackColor = Color.Transparent
        tabSceneLocations.Controls.Add(TableLayoutPanel2)
        tabSceneLocations.ForeColor = Color.Transparent
        tabSceneLocations.Location = New Point(4, 29)
        tabSceneLocations.Margin = New Padding(2, 1, 2, 1)
        tabSceneLocations.Name = "tabSceneLocations"
        tabSceneLocations.Padding = New Padding(2, 1, 2, 1)
        tabSceneLocations.Size = New Size(783, 150)
        tabSceneLocations.TabIndex = 3
        tabSceneLocations.Tag = "Locations"
        tabSceneLocations.Text = "Locations"
        tabSceneLocations.UseVisualStyleBackColor = True
        TableLayoutPanel2.BackColor = Color.Transparent
        TableLayoutPanel2.ColumnCount = 2
        TableLayoutPanel2.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50F))
        TableLayoutPanel2.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50F))
        TableLayoutPanel2.Controls.Add(SJLLocUsed, 0, 0)
        TableLayoutPanel2.Controls.Add(SJLLocAll, 1, 0)
        TableLayoutPanel2.Dock = DockStyle.Fill
        TableLayoutPanel2.Location = New Point(2, 1)
        TableLayoutPanel2.Margin = New Padding(2, 1, 2, 1)
        TableLayoutPanel2.Name = "TableLayoutPanel2"
        TableLayoutPanel2.RowCount = 1
        TableLayoutPanel2.RowStyles.Add(New RowStyle(SizeType.Percent, 100F))
        TableLayoutPanel2.RowStyles.Add(New RowStyle(SizeType.Absolute, 154F))
        TableLayoutPanel2.Size = New Size(779, 148)
        TableLayoutPanel2.TabIndex = 17
        SJLLocUsed.AccessibleRole = AccessibleRole.List
        SJLLocUsed.AllowDrop = True
        SJLLocUsed.ContextMenuStrip = ctxSJLRC
        SJLLocUsed.Dock = DockStyle.Fill
        SJLLocUsed.FocusedItem = Nothing
        SJLLocUsed.FocusedRow = Nothing
        SJLLocUsed.FocusFrameColor = SystemColors.GrayText
        SJLLocUsed.HighlightBG = Color.FromArgb(CByte(225), CByte(225), CByte(225))
        SJLLocUsed.HighlightFG = Color.FromArgb(CByte(125), CByte(125), CByte(125))
        SJLLocUsed.IconResource = Nothing
        SJLLocUsed.Location = New Point(4, 5)
        SJLLocUsed.Margin = New Padding(4, 5, 4, 5)
        SJLLocUsed.Name = "SJLLocUsed"
        SJLLocUsed.RowPadding = 2.0!
        SJLLocUsed.Size = New Size(381, 138)
        SJLLocUsed.TabIndex = 0
        ctxSJLRC.ImageScalingSize = New Size(20, 20)
        ctxSJLRC.Items.AddRange(New ToolStripItem(){ctxSetVPSJ, ctxAddToAllSelectedScenes, ctxRemoveSJ, ToolStripSeparator45, ctxEditSJ, ctxAddNewSJ, ToolStripSeparator46, ctxCopySJ, ctxPasteSJ})
        ctxSJLRC.Name = "ctxCharRC"
        ctxSJLRC.Size = New Size(251, 184)
        ctxSetVPSJ.Name = "ctxSetVPSJ"
        ctxSetVPSJ.Size = New Size(250, 24)
        ctxSetVPSJ.Text = "Set as viewpoint"
        ctxAddToAllSelectedScenes.Name = "ctxAddToAllSelectedScenes"
        ctxAddToAllSelectedScenes.Size = New Size(250, 24)
        ctxAddToAllSelectedScenes.Text = "Add to all selected scenes"
        ctxRemoveSJ.Name = "ctxRemoveSJ"
        ctxRemoveSJ.Size = New Size(250, 24)
        ctxRemoveSJ.Text = "Remove from scene(s)"
        ToolStripSeparator45.Name = "ToolStripSeparator45"
        ToolStripSeparator45.Size = New Size(247, 6)
        ctxEditSJ.Name = "ctxEditSJ"
        ctxEditSJ.Size = New Size(250, 24)
        ctxEditSJ.Text = "Edit"
        ctxAddNewSJ.Name = "ctxAddNewSJ"
        ctxAddNewSJ.Size = New Size(250, 24)
        ctxAddNewSJ.Text = "Add new"
        ToolStripSeparator46.Name = "ToolStripSeparator46"
        ToolStripSeparator46.Size = New Size(247, 6)
        ctxCopySJ.Name = "ctxCopySJ"
        ctxCopySJ.Size = New Size(250, 24)
        ctxCopySJ.Text = "Copy"
        ctxPasteSJ.Name = "ctxPasteSJ"
        ctxPasteSJ.Size = New Size(250, 24)
        ctxPasteSJ.Text = "Paste to project"
        SJLLocAll.AccessibleRole = AccessibleRole.List
        SJLLocAll.AllowDrop = True
        SJLLocAll.AutoValidate = AutoValidate.EnablePreventFocusChange
        SJLLocAll.ContextMenuStrip = ctxSJLRC
        SJLLocAll.Dock = DockStyle.Fill
        SJLLocAll.FocusedItem = Nothing
        SJLLocAll.FocusedRow = Nothing
        SJLLocAll.FocusFrameColor = SystemColors.GrayText
        SJLLocAll.HighlightBG = Color.FromArgb(CByte(225), CByte(225), CByte(225))
        SJLLocAll.HighlightFG = Color.FromArgb(CByte(125), CByte(125), CByte(125))
        SJLLocAll.IconResource = Nothing
        SJLLocAll.Location = New Point(393, 5)
        SJLLocAll.Margin = New Padding(4, 5, 4, 5)
        SJLLocAll.Name = "SJLLocAll"
        SJLLocAll.RowPadding = 2.0!
        SJLLocAll.Size = New Size(382, 138)
        SJLLocAll.TabIndex = 1
        tabSceneItems.Controls.Add(TableLayoutPanel1)
        tabSceneItems.ForeColor = Color.Transparent
        tabSceneItems.Location = New Point(4, 29)
        tabSceneItems.Margin = New Padding(2, 1, 2, 1)
        tabSceneItems.Name = "tabSceneItems"
        tabSceneItems.Padding = New Padding(2, 1, 2, 1)
        tabSceneItems.Size = New Size(783, 150)
        tabSceneItems.TabIndex = 4
        tabSceneItems.Tag = "Items"
        tabSceneItems.Text = "Items"
        tabSceneItems.UseVisualStyleBackColor = True
        TableLayoutPanel1.ColumnCount = 2
        TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50F))
        TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50F))
        TableLayoutPanel1.Controls.Add(SJLItemsUsed, 0, 0)
        TableLayoutPanel1.Controls.Add(SJLItemsAll, 1, 0)
        TableLayoutPanel1.Dock = DockStyle.Fill
        TableLayoutPanel1.Location = New Point(2, 1)
        TableLayoutPanel1.Margin = New Padding(2, 1, 2, 1)
        TableLayoutPanel1.Name = "TableLayoutPanel1"
        TableLayoutPanel1.RowCount = 1
        TableLayoutPanel1.RowStyles.Add(New RowStyle(SizeType.Percent, 100F))
        TableLayoutPanel1.Size = New Size(779, 148)
        TableLayoutPanel1.TabIndex = 12
        SJLItemsUsed.AccessibleRole = AccessibleRole.List
        SJLItemsUsed.AllowDrop = True
        SJLItemsUsed.ContextMenuStrip = ctxSJLRC
        SJLItemsUsed.Dock = DockStyle.Fill
        SJLItemsUsed.FocusedItem = Nothing
        SJLItemsUsed.FocusedRow = Nothing
        SJLItemsUsed.FocusFrameColor = SystemColors.GrayText
        SJLItemsUsed.HighlightBG = Color.FromArgb(CByte(225), CByte(225), CByte(225))
        SJLItemsUsed.HighlightFG = Color.FromArgb(CByte(125), CByte(125), CByte(125))
        SJLItemsUsed.IconResource = Nothing
        SJLItemsUsed.Location = New Point(4, 5)
        SJLItemsUsed.Margin = New Padding(4, 5, 4, 5)
        SJLItemsUsed.Name = "SJLItemsUsed"
        SJLItemsUsed.RowPadding = 2.0!
        SJLItemsUsed.Size = New Size(381, 138)
        SJLItemsUsed.TabIndex = 0
        SJLItemsAll.AccessibleRole = AccessibleRole.List
        SJLItemsAll.AllowDrop = True
        SJLItemsAll.ContextMenuStrip = ctxSJLRC
        SJLItemsAll.Dock = DockStyle.Fill
        SJLItemsAll.FocusedItem = Nothing
        SJLItemsAll.FocusedRow = Nothing
        SJLItemsAll.FocusFrameColor = SystemColors.GrayText
        SJLItemsAll.HighlightBG = Color.FromArgb(CByte(225), CByte(225), CByte(225))
        SJLItemsAll.HighlightFG = Color.FromArgb(CByte(125), CByte(125), CByte(125))
        SJLItemsAll.IconResource = Nothing
        SJLItemsAll.Location = New Point(393, 5)
        SJLItemsAll.Margin = New Padding(4, 5, 4, 5)
        SJLItemsAll.Name = "SJLItemsAll"
        SJLItemsAll.RowPadding = 2.0!
        SJLItemsAll.Size = New Size(382, 138)
        SJLItemsAll.TabIndex = 1
        tabSceneNotes.Controls.Add(txtSceneNotes)
        tabSceneNotes.ForeColor = Color.Transparent
        tabSceneNotes.Location = New Point(4, 29)
        tabSceneNotes.Margin = New Padding(2, 1, 2, 1)
        tabSceneNotes.Name = "tabSceneNotes"
        tabSceneNotes.Padding = New Padding(2, 1, 2, 1)
        tabSceneNotes.Size = New Size(783, 150)
        tabSceneNotes.TabIndex = 6
        tabSceneNotes.Tag = "Notes"
        tabSceneNotes.Text = "Scene Notes"
        tabSceneNotes.UseVisualStyleBackColor = True
        tabSceneGoals.Controls.Add(cmdSaveGoals)
        tabSceneGoals.Controls.Add(TableLayoutGoals)
        tabSceneGoals.ForeColor = Color.Transparent
        tabSceneGoals.Location = New Point(4, 29)
        tabSceneGoals.Margin = New Padding(2, 1, 2, 1)
        tabSceneGoals.Name = "tabSceneGoals"
        tabSceneGoals.Padding = New Padding(2, 1, 2, 1)
        tabSceneGoals.Size = New Size(783, 150)
        tabSceneGoals.TabIndex = 5
        tabSceneGoals.Tag = "Goals"
        tabSceneGoals.Text = "Goals"
        tabSceneGoals.UseVisualStyleBackColor = True
        cmdSaveGoals.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdSaveGoals.AutoSize = True
        cmdSaveGoals.FlatStyle = FlatStyle.System
        cmdSaveGoals.Location = New Point(658, 112)
        cmdSaveGoals.Margin = New Padding(2, 1, 2, 1)
        cmdSaveGoals.Name = "cmdSaveGoals"
        cmdSaveGoals.Size = New Size(119, 34)
        cmdSaveGoals.TabIndex = 42
        cmdSaveGoals.Text = "Save"
        cmdSaveGoals.UseVisualStyleBackColor = True
        TableLayoutGoals.ColumnCount = 2
        TableLayoutGoals.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 24.14487F))
        TableLayoutGoals.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 75.85513F))
        TableLayoutGoals.Controls.Add(lblGoal, 0, 0)
        TableLayoutGoals.Controls.Add(txtOutcome, 1, 2)
        TableLayoutGoals.Controls.Add(txtConflict, 1, 1)
        TableLayoutGoals.Controls.Add(txtGoal, 1, 0)
        TableLayoutGoals.Controls.Add(lblConflict, 0, 1)
        TableLayoutGoals.Controls.Add(lblOutcome, 0, 2)
        TableLayoutGoals.Dock = DockStyle.Top
        TableLayoutGoals.Location = New Point(2, 1)
        TableLayoutGoals.Margin = New Padding(0)
        TableLayoutGoals.MinimumSize = New Size(0, 95)
        TableLayoutGoals.Name = "TableLayoutGoals"
        TableLayoutGoals.RowCount = 3
        TableLayoutGoals.RowStyles.Add(New RowStyle(SizeType.Percent, 33.33333F))
        TableLayoutGoals.RowStyles.Add(New RowStyle(SizeType.Percent, 33.33333F))
        TableLayoutGoals.RowStyles.Add(New RowStyle(SizeType.Percent, 33.33333F))
        TableLayoutGoals.Size = New Size(779, 95)
        TableLayoutGoals.TabIndex = 41
        ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), ImageListStreamer)
        ImageList1.TransparentColor = Color.FromArgb(CByte(192), CByte(192), CByte(192))
        ImageList1.Images.SetKeyName(0, "viewpoint")
        ImageList1.Images.SetKeyName(1, "item")
        ImageList1.Images.SetKeyName(2, "location")
        ImageList1.Images.SetKeyName(3, "character")
        ImageList1.Images.SetKeyName(4, "todo")
        ImageList1.Images.SetKeyName(5, "edit")
        ImageList1.Images.SetKeyName(6, "outcome")
        ImageList1.Images.SetKeyName(7, "conflict")
        ImageList1.Images.SetKeyName(8, "goal")
        ImageList1.Images.SetKeyName(9, "ico_Note_Sml_16.png")
        ImageList1.Images.SetKeyName(10, "ico_Outcome_Sml_16.png")
        ImageList1.Images.SetKeyName(11, "ico_Scene_Sml_16.png")
        ImageList1.Images.SetKeyName(12, "ico_Scene_Unused_Sml_16.png")
        ImageList1.Images.SetKeyName(13, "ico_ToDo_Sml_16.png")
        ImageList1.Images.SetKeyName(14, "ico_Trash_sml_16.png")
        ImageList1.Images.SetKeyName(15, "ico_Unused_Sml_16.png")
        ImageList1.Images.SetKeyName(16, "ico_VP_sml_16.png")
        ImageList1.Images.SetKeyName(17, "ico_YW5_Sml_16.png")
        ImageList1.Images.SetKeyName(18, "ico_YW6_Sml_16.png")
        ImageList1.Images.SetKeyName(19, "ico_YW7_Sml_16.png")
        ImageList1.Images.SetKeyName(20, "ico_Chapter_Sml_16.png")
        ImageList1.Images.SetKeyName(21, "ico_Chapter_Unused_Sml_16.png")
        ImageList1.Images.SetKeyName(22, "ico_Char_sml_16.png")
        ImageList1.Images.SetKeyName(23, "ico_Conflict_Sml_16.png")
        ImageList1.Images.SetKeyName(24, "ico_Edit_Sml_16.png")
        ImageList1.Images.SetKeyName(25, "ico_Goal_Sml_16.png")
        ImageList1.Images.SetKeyName(26, "ico_HL_Sml_16.png")
        ImageList1.Images.SetKeyName(27, "ico_Info_Sml_16.png")
        ImageList1.Images.SetKeyName(28, "ico_Locked_Sml_16.png")
        ImageList1.Images.SetKeyName(29, "ico_Item_Sml_16.png")
        ImageList1.Images.SetKeyName(30, "ico_Location_Sml_16.png")
        ImageList1.Images.SetKeyName(31, "ico_Desc_Sml_16.png")
        ImageList1.Images.SetKeyName(32, "New_form_Chapter_Sml.png")
        ImageList1.Images.SetKeyName(33, "New_form_Char_Sml.png")
        ImageList1.Images.SetKeyName(34, "New_form_Item_Sml.png")
        ImageList1.Images.SetKeyName(35, "New_form_Location_Sml.png")
        ImageList1.Images.SetKeyName(36, "New_form_Note_Sml.png")
        ImageList1.Images.SetKeyName(37, "New_form_Scene_Sml.png")
        ImageList1.Images.SetKeyName(38, "New_form_Todo_Sml.png")
        ImageList1.Images.SetKeyName(39, "New_form_VP_Sml.png")
        ImageList1.Images.SetKeyName(40, "New_Ico_Blank_Sml.png")
        ImageList1.Images.SetKeyName(41, "New_Ico_Chapter_Sml.png")
        ImageList1.Images.SetKeyName(42, "New_Ico_Chapter_Unused_Sml.png")
        ImageList1.Images.SetKeyName(43, "New_Ico_Char_Secondary_Sml.png")
        ImageList1.Images.SetKeyName(44, "New_Ico_Char_VP_Sml.png")
        ImageList1.Images.SetKeyName(45, "New_Ico_Conflict_Blank_Sml.png")
        ImageList1.Images.SetKeyName(46, "New_Ico_Conflict_Sml.png")
        ImageList1.Images.SetKeyName(47, "New_Ico_Desk_Sml.png")
        ImageList1.Images.SetKeyName(48, "New_Ico_Edit_Sml.png")
        ImageList1.Images.SetKeyName(49, "New_Ico_Floppy_Sml.png")
        ImageList1.Images.SetKeyName(50, "New_Ico_Goal_Blank_Sml.png")
        ImageList1.Images.SetKeyName(51, "New_Ico_Goal_Sml.png")
        ImageList1.Images.SetKeyName(52, "New_Ico_I_Sml.png")
        ImageList1.Images.SetKeyName(53, "New_Ico_Item_Sml.png")
        ImageList1.Images.SetKeyName(54, "New_Ico_Knife_Sml.png")
        ImageList1.Images.SetKeyName(55, "New_Ico_Location_Sml.png")
        ImageList1.Images.SetKeyName(56, "New_Ico_Lock_Sml.png")
        ImageList1.Images.SetKeyName(57, "New_Ico_Note_Sml.png")
        ImageList1.Images.SetKeyName(58, "New_Ico_Notepad_Sml.png")
        ImageList1.Images.SetKeyName(59, "New_Ico_Outcome_Blank_Sml.png")
        ImageList1.Images.SetKeyName(60, "New_Ico_Outcome_Sml.png")
        ImageList1.Images.SetKeyName(61, "New_Ico_Scene_Sml.png")
        ImageList1.Images.SetKeyName(62, "New_Ico_Scene_Unused_Sml.png")
        ImageList1.Images.SetKeyName(63, "New_Ico_Semaphore_Sml.png")
        ImageList1.Images.SetKeyName(64, "New_Ico_T_Sml.png")
        ImageList1.Images.SetKeyName(65, "New_Ico_Todo_Sml.png")
        ImageList1.Images.SetKeyName(66, "New_Ico_Unused_Sml.png")
        ctxAllListsRCOLD.ImageScalingSize = New Size(20, 20)
        ctxAllListsRCOLD.Items.AddRange(New ToolStripItem(){ctxAddToAllSel, ctxRemoveFromAllSel, ToolStripSeparator18, tsmAddNewItem, ctxCopySceneThings2, ctxPasteSceneThings2})
        ctxAllListsRCOLD.Name = "ctxAllCharRC"
        ctxAllListsRCOLD.Size = New Size(295, 130)
        ctxAddToAllSel.Name = "ctxAddToAllSel"
        ctxAddToAllSel.Size = New Size(294, 24)
        ctxAddToAllSel.Text = "Add to all selected scenes"
        ctxRemoveFromAllSel.Name = "ctxRemoveFromAllSel"
        ctxRemoveFromAllSel.Size = New Size(294, 24)
        ctxRemoveFromAllSel.Text = "Remove from all selected scenes"
        ToolStripSeparator18.Name = "ToolStripSeparator18"
        ToolStripSeparator18.Size = New Size(291, 6)
        tsmAddNewItem.Name = "tsmAddNewItem"
        tsmAddNewItem.Size = New Size(294, 24)
        tsmAddNewItem.Text = "Add new"
        ctxCopySceneThings2.Name = "ctxCopySceneThings2"
        ctxCopySceneThings2.Size = New Size(294, 24)
        ctxCopySceneThings2.Text = "Copy"
        ctxPasteSceneThings2.Name = "ctxPasteSceneThings2"
        ctxPasteSceneThings2.Size = New Size(294, 24)
        ctxPasteSceneThings2.Text = "Paste to project"
        ctxListsRCOLD.ImageScalingSize = New Size(20, 20)
        ctxListsRCOLD.Items.AddRange(New ToolStripItem(){ctxSetVP, ctxRemoveFromScene, ToolStripSeparator4, ctxEditListItem, AddNewToolStripMenuItem, ToolStripSeparator42, ctxCopySceneThings, ctxPasteSceneThings})
        ctxListsRCOLD.Name = "ctxCharRC"
        ctxListsRCOLD.Size = New Size(226, 160)
        ctxSetVP.Name = "ctxSetVP"
        ctxSetVP.Size = New Size(225, 24)
        ctxSetVP.Text = "Set as viewpoint"
        ctxRemoveFromScene.Name = "ctxRemoveFromScene"
        ctxRemoveFromScene.Size = New Size(225, 24)
        ctxRemoveFromScene.Text = "Remove from scene(s)"
        ToolStripSeparator4.Name = "ToolStripSeparator4"
        ToolStripSeparator4.Size = New Size(222, 6)
        ctxEditListItem.Name = "ctxEditListItem"
        ctxEditListItem.Size = New Size(225, 24)
        ctxEditListItem.Text = "Edit"
        AddNewToolStripMenuItem.Name = "AddNewToolStripMenuItem"
        AddNewToolStripMenuItem.Size = New Size(225, 24)
        AddNewToolStripMenuItem.Text = "Add new"
        ToolStripSeparator42.Name = "ToolStripSeparator42"
        ToolStripSeparator42.Size = New Size(222, 6)
        ctxCopySceneThings.Name = "ctxCopySceneThings"
        ctxCopySceneThings.Size = New Size(225, 24)
        ctxCopySceneThings.Text = "Copy"
        ctxPasteSceneThings.Name = "ctxPasteSceneThings"
        ctxPasteSceneThings.Size = New Size(225, 24)
        ctxPasteSceneThings.Text = "Paste to project"
        MainMenu1.ImageScalingSize = New Size(20, 20)
        MainMenu1.Items.AddRange(New ToolStripItem(){mnuProject, mnuPrint, mnuSearch, mnuChapters, mnuScene, mnuChar, mnuLocations, mnuItems, mnuTools, mnuLocalise, mnuHelp})
        MainMenu1.Location = New Point(0, 0)
        MainMenu1.Name = "MainMenu1"
        MainMenu1.Padding = New Padding(7, 1, 0, 1)
        MainMenu1.Size = New Size(1129, 26)
        MainMenu1.TabIndex = 42
        mnuProject.DropDownItems.AddRange(New ToolStripItem(){mnuNewProj, mnuProjectWizard, pbarcreatetext, mnuLoadProj, OpenProjectFolderToolStripMenuItem, mnuOpenRecent, ImportFileToolStripMenuItem, ImportDataToolStripMenuItem, ApplyOutlineToolStripMenuItem, pbart, mnuPrintProject, ToolStripSeparator25, mnuSaveProj, mnuSaveAs, mnuExportProj, ExportSelectedScenesToolStripMenuItem, mnuExportData, pbarm, mnuCloseProject, mnubar33, tsmLoadPrevProject, DisableDragOperationsToolStripMenuItem, mnuSettings, ToolStripSeparator7, mnuConfirmExit})
        mnuProject.Name = "mnuProject"
        mnuProject.Size = New Size(67, 24)
        mnuProject.Text = "Project"
        mnuNewProj.Name = "mnuNewProj"
        mnuNewProj.Size = New Size(293, 24)
        mnuNewProj.Text = "Create Empty Project"
        mnuProjectWizard.Name = "mnuProjectWizard"
        mnuProjectWizard.Size = New Size(293, 24)
        mnuProjectWizard.Text = "New Project Wizard"
        pbarcreatetext.Name = "pbarcreatetext"
        pbarcreatetext.Size = New Size(290, 6)
        mnuLoadProj.Name = "mnuLoadProj"
        mnuLoadProj.Size = New Size(293, 24)
        mnuLoadProj.Text = "Open Project"
        OpenProjectFolderToolStripMenuItem.Name = "OpenProjectFolderToolStripMenuItem"
        OpenProjectFolderToolStripMenuItem.Size = New Size(293, 24)
        OpenProjectFolderToolStripMenuItem.Text = "Open Project Folder"
        mnuOpenRecent.Name = "mnuOpenRecent"
        mnuOpenRecent.Size = New Size(293, 24)
        mnuOpenRecent.Text = "Recent Projects"
        ImportFileToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem(){mnuImportProject, mnuImportSceneFile, ToolStripSeparator6, mnuImportyWriter2, mnuImportyWriter3, mnuImportyWriter4})
        ImportFileToolStripMenuItem.Name = "ImportFileToolStripMenuItem"
        ImportFileToolStripMenuItem.Size = New Size(293, 24)
        ImportFileToolStripMenuItem.Text = "Import into new project"
        mnuImportProject.Name = "mnuImportProject"
        mnuImportProject.Size = New Size(365, 24)
        mnuImportProject.Text = "Import a work in progress"
        mnuImportProject.ToolTipText = "Import an RTF or TXT file with chapter headings and scenes separated by '* * *'"
        mnuImportSceneFile.Name = "mnuImportSceneFile"
        mnuImportSceneFile.Size = New Size(365, 24)
        mnuImportSceneFile.Text = "Convert an outline into chapters and scenes"
        mnuImportSceneFile.ToolTipText = "One paragraph per scene. First sentence is the scene title, the rest is the desc" &
    "ription."
        ToolStripSeparator6.Name = "ToolStripSeparator6"
        ToolStripSeparator6.Size = New Size(362, 6)
        mnuImportyWriter2.Name = "mnuImportyWriter2"
        mnuImportyWriter2.Size = New Size(365, 24)
        mnuImportyWriter2.Text = "Import yWriter2 Project"
        mnuImportyWriter3.Name = "mnuImportyWriter3"
        mnuImportyWriter3.Size = New Size(365, 24)
        mnuImportyWriter3.Text = "Import yWriter3 Project"
        mnuImportyWriter4.Name = "mnuImportyWriter4"
        mnuImportyWriter4.Size = New Size(365, 24)
        mnuImportyWriter4.Text = "Import yWriter4 Project"
        ImportDataToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem(){ScenesToolStripMenuItem, ImportCharactersToolStripMenuItem, ImportLocationsToolStripMenuItem, ImportItemsToolStripMenuItem, ToolStripSeparator16, AppendYWriter5ProjectToolStripMenuItem})
        ImportDataToolStripMenuItem.Name = "ImportDataToolStripMenuItem"
        ImportDataToolStripMenuItem.Size = New Size(293, 24)
        ImportDataToolStripMenuItem.Text = "Import into current project"
        ScenesToolStripMenuItem.Name = "ScenesToolStripMenuItem"
        ScenesToolStripMenuItem.Size = New Size(234, 24)
        ScenesToolStripMenuItem.Text = "Scenes (RTF/TXT files)"
        ScenesToolStripMenuItem.ToolTipText = "Read one or more TXT or RTF files into the selected chapter as new scenes"
        ImportCharactersToolStripMenuItem.Name = "ImportCharactersToolStripMenuItem"
        ImportCharactersToolStripMenuItem.Size = New Size(234, 24)
        ImportCharactersToolStripMenuItem.Text = "Characters"
        ImportCharactersToolStripMenuItem.ToolTipText = "Imports a yWriter 5 character export file"
        ImportLocationsToolStripMenuItem.Name = "ImportLocationsToolStripMenuItem"
        ImportLocationsToolStripMenuItem.Size = New Size(234, 24)
        ImportLocationsToolStripMenuItem.Text = "Locations"
        ImportLocationsToolStripMenuItem.ToolTipText = "Imports a yWriter 5 location export file"
        ImportItemsToolStripMenuItem.Name = "ImportItemsToolStripMenuItem"
    End Sub

End Class
