Partial Class frmEditor
	Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditor))
        mnuPrintScene.Size = New System.Drawing.Size(251, 24)
        mnuPrintScene.Text = "Print Scene"
        scnsplit.Name = "scnsplit"
        scnsplit.Size = New System.Drawing.Size(248, 6)
        mnuSplitScene0.Name = "mnuSplitScene0"
        mnuSplitScene0.Size = New System.Drawing.Size(251, 24)
        mnuSplitScene0.Tag = "* * *"
        mnuSplitScene0.Text = "Split scene on '* * *'"
        mnuSplitScene1.Name = "mnuSplitScene1"
        mnuSplitScene1.Size = New System.Drawing.Size(251, 24)
        mnuSplitScene1.Tag = "***"
        mnuSplitScene1.Text = "Split scene on '***'"
        mnuSplitScene2.Name = "mnuSplitScene2"
        mnuSplitScene2.Size = New System.Drawing.Size(251, 24)
        mnuSplitScene2.Tag = "#"
        mnuSplitScene2.Text = "Split scene on '#'"
        mnuSplitSceneCustom.Name = "mnuSplitSceneCustom"
        mnuSplitSceneCustom.Size = New System.Drawing.Size(251, 24)
        mnuSplitSceneCustom.Text = "Split scene on custom"
        pbarsplit.Name = "pbarsplit"
        pbarsplit.Size = New System.Drawing.Size(248, 6)
        mnuTop20.Name = "mnuTop20"
        mnuTop20.Size = New System.Drawing.Size(251, 24)
        mnuTop20.Text = "Show word usage"
        pbaryb.Name = "pbaryb"
        pbaryb.Size = New System.Drawing.Size(248, 6)
        mnuyBook.Name = "mnuyBook"
        mnuyBook.Size = New System.Drawing.Size(251, 24)
        mnuyBook.Text = "View scene in yBook"
        ViewInReverseOrderToolStripMenuItem.Name = "ViewInReverseOrderToolStripMenuItem"
        ViewInReverseOrderToolStripMenuItem.Size = New System.Drawing.Size(251, 24)
        ViewInReverseOrderToolStripMenuItem.Text = "View in reverse order"
        ClearImageToolStripMenuItem.Name = "ClearImageToolStripMenuItem"
        ClearImageToolStripMenuItem.Size = New System.Drawing.Size(251, 24)
        ClearImageToolStripMenuItem.Text = "Remove Picture"
        mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {UndoCtrlZToolStripMenuItem, RedoCtrlYToolStripMenuItem, ToolStripSeparator14, mnuBarCopy, mnuBarPaste, pbarPaste, mnuFind, mnuFindNext, mnuFindPrev, mnuReplace, ToolStripSeparator11, ClearSelectedHighlightToolStripMenuItem, ChangeThirdToFirstToolStripMenuItem})
        mnuEdit.Name = "mnuEdit"
        mnuEdit.Size = New System.Drawing.Size(44, 23)
        mnuEdit.Text = "Edit"
        UndoCtrlZToolStripMenuItem.Name = "UndoCtrlZToolStripMenuItem"
        UndoCtrlZToolStripMenuItem.Size = New System.Drawing.Size(252, 24)
        UndoCtrlZToolStripMenuItem.Text = "Undo (Ctrl-Z)"
        RedoCtrlYToolStripMenuItem.Name = "RedoCtrlYToolStripMenuItem"
        RedoCtrlYToolStripMenuItem.Size = New System.Drawing.Size(252, 24)
        RedoCtrlYToolStripMenuItem.Text = "Redo (Ctrl-Y)"
        ToolStripSeparator14.Name = "ToolStripSeparator14"
        ToolStripSeparator14.Size = New System.Drawing.Size(249, 6)
        mnuBarCopy.Name = "mnuBarCopy"
        mnuBarCopy.Size = New System.Drawing.Size(252, 24)
        mnuBarCopy.Text = "Copy"
        mnuBarPaste.Name = "mnuBarPaste"
        mnuBarPaste.Size = New System.Drawing.Size(252, 24)
        mnuBarPaste.Text = "Paste"
        pbarPaste.Name = "pbarPaste"
        pbarPaste.Size = New System.Drawing.Size(249, 6)
        mnuFind.Name = "mnuFind"
        mnuFind.Size = New System.Drawing.Size(252, 24)
        mnuFind.Text = "Find (Ctrl-F)"
        mnuFindNext.Name = "mnuFindNext"
        mnuFindNext.Size = New System.Drawing.Size(252, 24)
        mnuFindNext.Text = "Find Next (F3)"
        mnuFindPrev.Name = "mnuFindPrev"
        mnuFindPrev.Size = New System.Drawing.Size(252, 24)
        mnuFindPrev.Text = "Find Previous (Shift-F3)"
        mnuReplace.Name = "mnuReplace"
        mnuReplace.Size = New System.Drawing.Size(252, 24)
        mnuReplace.Text = "Replace (Ctrl-H)"
        ToolStripSeparator11.Name = "ToolStripSeparator11"
        ToolStripSeparator11.Size = New System.Drawing.Size(249, 6)
        ClearSelectedHighlightToolStripMenuItem.Name = "ClearSelectedHighlightToolStripMenuItem"
        ClearSelectedHighlightToolStripMenuItem.Size = New System.Drawing.Size(252, 24)
        ClearSelectedHighlightToolStripMenuItem.Text = "Clear selected highlight"
        ChangeThirdToFirstToolStripMenuItem.Name = "ChangeThirdToFirstToolStripMenuItem"
        ChangeThirdToFirstToolStripMenuItem.Size = New System.Drawing.Size(252, 24)
        ChangeThirdToFirstToolStripMenuItem.Text = "Change Third Person to First"
        ChangeThirdToFirstToolStripMenuItem.Visible = False
        mnuSpellMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {mnuInstallDictionary, mnuCheckNow, mnuClear, mnuSpellingOn, RealtimeSpellCheckingToolStripMenuItem, ToolStripSeparator2, ChooseDictionariesToolStripMenuItem, ReloadTheDictionaryFilesToolStripMenuItem})
        mnuSpellMenu.Name = "mnuSpellMenu"
        mnuSpellMenu.Size = New System.Drawing.Size(68, 23)
        mnuSpellMenu.Text = "Spelling"
        mnuInstallDictionary.Name = "mnuInstallDictionary"
        mnuInstallDictionary.Size = New System.Drawing.Size(268, 24)
        mnuInstallDictionary.Text = "Install Dictionary"
        mnuCheckNow.Name = "mnuCheckNow"
        mnuCheckNow.Size = New System.Drawing.Size(268, 24)
        mnuCheckNow.Text = "Check Now (F7)"
        mnuCheckNow.Visible = False
        mnuClear.Name = "mnuClear"
        mnuClear.Size = New System.Drawing.Size(268, 24)
        mnuClear.Text = "Clear"
        mnuClear.Visible = False
        mnuSpellingOn.Name = "mnuSpellingOn"
        mnuSpellingOn.Size = New System.Drawing.Size(268, 24)
        mnuSpellingOn.Text = "Spell check on display and save"
        mnuSpellingOn.Visible = False
        RealtimeSpellCheckingToolStripMenuItem.Name = "RealtimeSpellCheckingToolStripMenuItem"
        RealtimeSpellCheckingToolStripMenuItem.Size = New System.Drawing.Size(268, 24)
        RealtimeSpellCheckingToolStripMenuItem.Text = "Realtime spell checking"
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New System.Drawing.Size(265, 6)
        ChooseDictionariesToolStripMenuItem.Name = "ChooseDictionariesToolStripMenuItem"
        ChooseDictionariesToolStripMenuItem.Size = New System.Drawing.Size(268, 24)
        ChooseDictionariesToolStripMenuItem.Text = "Choose dictionaries"
        ReloadTheDictionaryFilesToolStripMenuItem.Name = "ReloadTheDictionaryFilesToolStripMenuItem"
        ReloadTheDictionaryFilesToolStripMenuItem.Size = New System.Drawing.Size(268, 24)
        ReloadTheDictionaryFilesToolStripMenuItem.Text = "Reload the dictionary files"
        SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {EditorSettingsToolStripMenuItem, mnuSelectFont, HideFontBarToolStripMenuItem1, ToolStripSeparator4, mnuMarkKnownChar, mnuMarkKnownLocations, mnuMarkKnownItems, ClickableHyperlinksToolStripMenuItem, ToolStripSeparator1, SetupHighlightColoursToolStripMenuItem, SpellingCharacterLocationItemColoursToolStripMenuItem, SetFontColourToolStripMenuItem, SetBackgroundColourToolStripMenuItem, CustomColoursToolStripMenuItem, ToolStripSeparator9, LineSpacingToolStripMenuItem, SetParagraphIndentToolStripMenuItem, ParagraphSpacingToolStripMenuItem, ToolStripSeparator3, AllowTABInEditorWindowToolStripMenuItem, UseRightctrlForDBCSEntryToolStripMenuItem, DisplayTextRighttoleftToolStripMenuItem, ToolStripSeparator17, CapitaliseFirstLetterOfSentenceToolStripMenuItem, AlwaysCapitaliseIToolStripMenuItem, TypewriterSoundsToolStripMenuItem, ConfigurePronunciationsToolStripMenuItem})
        SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        SettingsToolStripMenuItem.Size = New System.Drawing.Size(70, 23)
        SettingsToolStripMenuItem.Text = "Settings"
        EditorSettingsToolStripMenuItem.Name = "EditorSettingsToolStripMenuItem"
        EditorSettingsToolStripMenuItem.Size = New System.Drawing.Size(343, 24)
        EditorSettingsToolStripMenuItem.Text = "Editor Settings"
        mnuSelectFont.Name = "mnuSelectFont"
        mnuSelectFont.Size = New System.Drawing.Size(343, 24)
        mnuSelectFont.Text = "Choose default font"
        HideFontBarToolStripMenuItem1.Name = "HideFontBarToolStripMenuItem1"
        HideFontBarToolStripMenuItem1.Size = New System.Drawing.Size(343, 24)
        HideFontBarToolStripMenuItem1.Text = "Hide font bar"
        ToolStripSeparator4.Name = "ToolStripSeparator4"
        ToolStripSeparator4.Size = New System.Drawing.Size(340, 6)
        mnuMarkKnownChar.Name = "mnuMarkKnownChar"
        mnuMarkKnownChar.Size = New System.Drawing.Size(343, 24)
        mnuMarkKnownChar.Text = "Mark known characters"
        mnuMarkKnownLocations.Name = "mnuMarkKnownLocations"
        mnuMarkKnownLocations.Size = New System.Drawing.Size(343, 24)
        mnuMarkKnownLocations.Text = "Mark known locations"
        mnuMarkKnownItems.Name = "mnuMarkKnownItems"
        mnuMarkKnownItems.Size = New System.Drawing.Size(343, 24)
        mnuMarkKnownItems.Text = "Mark known items"
        ClickableHyperlinksToolStripMenuItem.Checked = True
        ClickableHyperlinksToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        ClickableHyperlinksToolStripMenuItem.Name = "ClickableHyperlinksToolStripMenuItem"
        ClickableHyperlinksToolStripMenuItem.Size = New System.Drawing.Size(343, 24)
        ClickableHyperlinksToolStripMenuItem.Text = "Clickable Hyperlinks"
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New System.Drawing.Size(340, 6)
        SetupHighlightColoursToolStripMenuItem.Name = "SetupHighlightColoursToolStripMenuItem"
        SetupHighlightColoursToolStripMenuItem.Size = New System.Drawing.Size(343, 24)
        SetupHighlightColoursToolStripMenuItem.Text = "Setup highlighting colours"
        SpellingCharacterLocationItemColoursToolStripMenuItem.Name = "SpellingCharacterLocationItemColoursToolStripMenuItem"
        SpellingCharacterLocationItemColoursToolStripMenuItem.Size = New System.Drawing.Size(343, 24)
        SpellingCharacterLocationItemColoursToolStripMenuItem.Text = "Edit colour scheme"
        SetFontColourToolStripMenuItem.ForeColor = System.Drawing.SystemColors.AppWorkspace
        SetFontColourToolStripMenuItem.Name = "SetFontColourToolStripMenuItem"
        SetFontColourToolStripMenuItem.Size = New System.Drawing.Size(343, 24)
        SetFontColourToolStripMenuItem.Text = "Set font colour"
        SetFontColourToolStripMenuItem.Visible = False
        SetBackgroundColourToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlDark
        SetBackgroundColourToolStripMenuItem.Name = "SetBackgroundColourToolStripMenuItem"
        SetBackgroundColourToolStripMenuItem.Size = New System.Drawing.Size(343, 24)
        SetBackgroundColourToolStripMenuItem.Text = "Set background colour"
        SetBackgroundColourToolStripMenuItem.Visible = False
        CustomColoursToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {SetCharacterHighlightToolStripMenuItem, SetLocationsColourToolStripMenuItem, SetItemsColourToolStripMenuItem, DefaultsToolStripMenuItem, ToolStripSeparator15, SetSpellCheckColourToolStripMenuItem, tsmDefaultSpellColour})
        CustomColoursToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlDark
        CustomColoursToolStripMenuItem.Name = "CustomColoursToolStripMenuItem"
        CustomColoursToolStripMenuItem.Size = New System.Drawing.Size(343, 24)
        CustomColoursToolStripMenuItem.Text = "Custom Colours"
        CustomColoursToolStripMenuItem.Visible = False
        SetCharacterHighlightToolStripMenuItem.Name = "SetCharacterHighlightToolStripMenuItem"
        SetCharacterHighlightToolStripMenuItem.Size = New System.Drawing.Size(250, 24)
        SetCharacterHighlightToolStripMenuItem.Text = "Set known characters colour"
        SetLocationsColourToolStripMenuItem.Name = "SetLocationsColourToolStripMenuItem"
        SetLocationsColourToolStripMenuItem.Size = New System.Drawing.Size(250, 24)
        SetLocationsColourToolStripMenuItem.Text = "Set locations colour"
        SetItemsColourToolStripMenuItem.Name = "SetItemsColourToolStripMenuItem"
        SetItemsColourToolStripMenuItem.Size = New System.Drawing.Size(250, 24)
        SetItemsColourToolStripMenuItem.Text = "Set items colour"
        DefaultsToolStripMenuItem.Name = "DefaultsToolStripMenuItem"
        DefaultsToolStripMenuItem.Size = New System.Drawing.Size(250, 24)
        DefaultsToolStripMenuItem.Text = "Defaults"
        ToolStripSeparator15.Name = "ToolStripSeparator15"
        ToolStripSeparator15.Size = New System.Drawing.Size(247, 6)
        SetSpellCheckColourToolStripMenuItem.Name = "SetSpellCheckColourToolStripMenuItem"
        SetSpellCheckColourToolStripMenuItem.Size = New System.Drawing.Size(250, 24)
        SetSpellCheckColourToolStripMenuItem.Text = "Set spell check colour"
        tsmDefaultSpellColour.Name = "tsmDefaultSpellColour"
        tsmDefaultSpellColour.Size = New System.Drawing.Size(250, 24)
        tsmDefaultSpellColour.Text = "Default"
        ToolStripSeparator9.Name = "ToolStripSeparator9"
        ToolStripSeparator9.Size = New System.Drawing.Size(340, 6)
        LineSpacingToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {SingleToolStripMenuItem, tsbOnePointTwoSpacing, tsbOnePointFiveSpacing, DoubleToolStripMenuItem})
        LineSpacingToolStripMenuItem.Name = "LineSpacingToolStripMenuItem"
        LineSpacingToolStripMenuItem.Size = New System.Drawing.Size(343, 24)
        LineSpacingToolStripMenuItem.Text = "Line spacing"
        SingleToolStripMenuItem.Checked = True
        SingleToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        SingleToolStripMenuItem.Name = "SingleToolStripMenuItem"
        SingleToolStripMenuItem.Size = New System.Drawing.Size(122, 24)
        SingleToolStripMenuItem.Text = "Single"
        tsbOnePointTwoSpacing.Name = "tsbOnePointTwoSpacing"
        tsbOnePointTwoSpacing.Size = New System.Drawing.Size(122, 24)
        tsbOnePointTwoSpacing.Text = "1.2"
        tsbOnePointFiveSpacing.Name = "tsbOnePointFiveSpacing"
        tsbOnePointFiveSpacing.Size = New System.Drawing.Size(122, 24)
        tsbOnePointFiveSpacing.Text = "1.5"
        DoubleToolStripMenuItem.Name = "DoubleToolStripMenuItem"
        DoubleToolStripMenuItem.Size = New System.Drawing.Size(122, 24)
        DoubleToolStripMenuItem.Text = "Double"
        SetParagraphIndentToolStripMenuItem.Name = "SetParagraphIndentToolStripMenuItem"
        SetParagraphIndentToolStripMenuItem.Size = New System.Drawing.Size(343, 24)
        SetParagraphIndentToolStripMenuItem.Text = "Set Paragraph Indent"
        ParagraphSpacingToolStripMenuItem.Name = "ParagraphSpacingToolStripMenuItem"
        ParagraphSpacingToolStripMenuItem.Size = New System.Drawing.Size(343, 24)
        ParagraphSpacingToolStripMenuItem.Text = "Set Paragraph Spacing"
        ToolStripSeparator3.Name = "ToolStripSeparator3"
        ToolStripSeparator3.Size = New System.Drawing.Size(340, 6)
        AllowTABInEditorWindowToolStripMenuItem.Name = "AllowTABInEditorWindowToolStripMenuItem"
        AllowTABInEditorWindowToolStripMenuItem.Size = New System.Drawing.Size(343, 24)
        AllowTABInEditorWindowToolStripMenuItem.Text = "Allow TAB in editor window"
        UseRightctrlForDBCSEntryToolStripMenuItem.Name = "UseRightctrlForDBCSEntryToolStripMenuItem"
        UseRightctrlForDBCSEntryToolStripMenuItem.Size = New System.Drawing.Size(343, 24)
        UseRightctrlForDBCSEntryToolStripMenuItem.Text = "Use right-Alt for entering special characters"
        DisplayTextRighttoleftToolStripMenuItem.Name = "DisplayTextRighttoleftToolStripMenuItem"
        DisplayTextRighttoleftToolStripMenuItem.Size = New System.Drawing.Size(343, 24)
        DisplayTextRighttoleftToolStripMenuItem.Text = "Display text Right-to-left"
        ToolStripSeparator17.Name = "ToolStripSeparator17"
        ToolStripSeparator17.Size = New System.Drawing.Size(340, 6)
        CapitaliseFirstLetterOfSentenceToolStripMenuItem.Name = "CapitaliseFirstLetterOfSentenceToolStripMenuItem"
        CapitaliseFirstLetterOfSentenceToolStripMenuItem.Size = New System.Drawing.Size(343, 24)
        CapitaliseFirstLetterOfSentenceToolStripMenuItem.Text = "Capitalise first letter of sentence"
        CapitaliseFirstLetterOfSentenceToolStripMenuItem.Visible = False
        AlwaysCapitaliseIToolStripMenuItem.Name = "AlwaysCapitaliseIToolStripMenuItem"
        AlwaysCapitaliseIToolStripMenuItem.Size = New System.Drawing.Size(343, 24)
        AlwaysCapitaliseIToolStripMenuItem.Text = "Always capitalise 'I'"
        AlwaysCapitaliseIToolStripMenuItem.Visible = False
        TypewriterSoundsToolStripMenuItem.Name = "TypewriterSoundsToolStripMenuItem"
        TypewriterSoundsToolStripMenuItem.Size = New System.Drawing.Size(343, 24)
        TypewriterSoundsToolStripMenuItem.Text = "Typewriter sounds"
        ConfigurePronunciationsToolStripMenuItem.Name = "ConfigurePronunciationsToolStripMenuItem"
        ConfigurePronunciationsToolStripMenuItem.Size = New System.Drawing.Size(343, 24)
        ConfigurePronunciationsToolStripMenuItem.Text = "Configure Pronunciations"
        mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {ManualToolStripMenuItem, mnuWritingTips, KeyboardShortcutsToolStripMenuItem, StatusRatingsToolStripMenuItem, SpecialCodesToolStripMenuItem, SpecialKeywordshelpToolStripMenuItem, IncludesToolStripMenuItem})
        mnuHelp.Name = "mnuHelp"
        mnuHelp.Size = New System.Drawing.Size(49, 23)
        mnuHelp.Text = "Help"
        ManualToolStripMenuItem.Name = "ManualToolStripMenuItem"
        ManualToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        ManualToolStripMenuItem.Text = "Contents"
        mnuWritingTips.Name = "mnuWritingTips"
        mnuWritingTips.Size = New System.Drawing.Size(198, 24)
        mnuWritingTips.Text = "Writing Tips"
        KeyboardShortcutsToolStripMenuItem.Name = "KeyboardShortcutsToolStripMenuItem"
        KeyboardShortcutsToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        KeyboardShortcutsToolStripMenuItem.Text = "Keyboard Shortcuts"
        StatusRatingsToolStripMenuItem.Name = "StatusRatingsToolStripMenuItem"
        StatusRatingsToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        StatusRatingsToolStripMenuItem.Text = "Status, Ratings"
        SpecialCodesToolStripMenuItem.Name = "SpecialCodesToolStripMenuItem"
        SpecialCodesToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        SpecialCodesToolStripMenuItem.Text = "Special Codes"
        SpecialKeywordshelpToolStripMenuItem.Name = "SpecialKeywordshelpToolStripMenuItem"
        SpecialKeywordshelpToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        SpecialKeywordshelpToolStripMenuItem.Text = "Special Keywords"
        IncludesToolStripMenuItem.Name = "IncludesToolStripMenuItem"
        IncludesToolStripMenuItem.Size = New System.Drawing.Size(198, 24)
        IncludesToolStripMenuItem.Text = "Includes"
        TimerWC.Interval = 2000
        ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        ImageList1.Images.SetKeyName(0, "New_BTN_Char.png")
        ImageList1.Images.SetKeyName(1, "New_BTN_Char_Sml.png")
        ImageList1.Images.SetKeyName(2, "New_BTN_Highlight.png")
        ImageList1.Images.SetKeyName(3, "New_BTN_Highlight_Sml.png")
        ImageList1.Images.SetKeyName(4, "New_BTN_Item.png")
        ImageList1.Images.SetKeyName(5, "New_BTN_Item_Sml.png")
        ImageList1.Images.SetKeyName(6, "New_BTN_LeftArr.png")
        ImageList1.Images.SetKeyName(7, "New_BTN_LeftArr_Sml.png")
        ImageList1.Images.SetKeyName(8, "New_BTN_Location.png")
        ImageList1.Images.SetKeyName(9, "New_BTN_Location_Sml.png")
        ImageList1.Images.SetKeyName(10, "New_BTN_RightArr.png")
        ImageList1.Images.SetKeyName(11, "New_BTN_RightArr_Sml.png")
        ImageList1.Images.SetKeyName(12, "New_form_Chapter.png")
        ImageList1.Images.SetKeyName(13, "New_form_Chapter_Sml.png")
        ImageList1.Images.SetKeyName(14, "New_form_Char.png")
        ImageList1.Images.SetKeyName(15, "New_form_Char_Sml.png")
        ImageList1.Images.SetKeyName(16, "New_form_Item.png")
        ImageList1.Images.SetKeyName(17, "New_form_Item_Sml.png")
        ImageList1.Images.SetKeyName(18, "New_form_Location.png")
        ImageList1.Images.SetKeyName(19, "New_form_Location_Sml.png")
        ImageList1.Images.SetKeyName(20, "New_form_Note.png")
        ImageList1.Images.SetKeyName(21, "New_form_Note_Sml.png")
        ImageList1.Images.SetKeyName(22, "New_form_Scene.png")
        ImageList1.Images.SetKeyName(23, "New_form_Scene_Sml.png")
        ImageList1.Images.SetKeyName(24, "New_form_Todo.png")
        ImageList1.Images.SetKeyName(25, "New_form_Todo_Sml.png")
        ImageList1.Images.SetKeyName(26, "New_form_VP.png")
        ImageList1.Images.SetKeyName(27, "New_form_VP_Sml.png")
        ImageList1.Images.SetKeyName(28, "New_Ico_Blank.png")
        ImageList1.Images.SetKeyName(29, "New_Ico_Blank_Sml.png")
        ImageList1.Images.SetKeyName(30, "New_Ico_Chapter.png")
        ImageList1.Images.SetKeyName(31, "New_Ico_Chapter_Sml.png")
        ImageList1.Images.SetKeyName(32, "New_Ico_Chapter_Unused.png")
        ImageList1.Images.SetKeyName(33, "New_Ico_Chapter_Unused_Sml.png")
        ImageList1.Images.SetKeyName(34, "New_Ico_Char_Secondary.png")
        ImageList1.Images.SetKeyName(35, "New_Ico_Char_Secondary_Sml.png")
        ImageList1.Images.SetKeyName(36, "New_Ico_Char_VP.png")
        ImageList1.Images.SetKeyName(37, "New_Ico_Char_VP_Sml.png")
        ImageList1.Images.SetKeyName(38, "New_Ico_Conflict.png")
        ImageList1.Images.SetKeyName(39, "New_Ico_Conflict_Blank.png")
        ImageList1.Images.SetKeyName(40, "New_Ico_Conflict_Blank_Sml.png")
        ImageList1.Images.SetKeyName(41, "New_Ico_Conflict_Sml.png")
        ImageList1.Images.SetKeyName(42, "New_Ico_Desk.png")
        ImageList1.Images.SetKeyName(43, "New_Ico_Desk_Sml.png")
        ImageList1.Images.SetKeyName(44, "New_Ico_Edit.png")
        ImageList1.Images.SetKeyName(45, "New_Ico_Edit_Sml.png")
        ImageList1.Images.SetKeyName(46, "New_Ico_Floppy.png")
        ImageList1.Images.SetKeyName(47, "New_Ico_Floppy_Sml.png")
        ImageList1.Images.SetKeyName(48, "New_Ico_Goal.png")
        ImageList1.Images.SetKeyName(49, "New_Ico_Goal_Blank.png")
        ImageList1.Images.SetKeyName(50, "New_Ico_Goal_Blank_Sml.png")
        ImageList1.Images.SetKeyName(51, "New_Ico_Goal_Sml.png")
        ImageList1.Images.SetKeyName(52, "New_Ico_I.png")
        ImageList1.Images.SetKeyName(53, "New_Ico_I_Sml.png")
        ImageList1.Images.SetKeyName(54, "New_Ico_Item.png")
        ImageList1.Images.SetKeyName(55, "New_Ico_Item_Sml.png")
        ImageList1.Images.SetKeyName(56, "New_Ico_Knife.png")
        ImageList1.Images.SetKeyName(57, "New_Ico_Knife_Sml.png")
        ImageList1.Images.SetKeyName(58, "New_Ico_Location.png")
        ImageList1.Images.SetKeyName(59, "New_Ico_Location_Sml.png")
        ImageList1.Images.SetKeyName(60, "New_Ico_Lock.png")
        ImageList1.Images.SetKeyName(61, "New_Ico_Lock_Sml.png")
        ImageList1.Images.SetKeyName(62, "New_Ico_Note.png")
        ImageList1.Images.SetKeyName(63, "New_Ico_Note_Sml.png")
        ImageList1.Images.SetKeyName(64, "New_Ico_Notepad.png")
        ImageList1.Images.SetKeyName(65, "New_Ico_Notepad_Sml.png")
        ImageList1.Images.SetKeyName(66, "New_Ico_Outcome.png")
        ImageList1.Images.SetKeyName(67, "New_Ico_Outcome_Blank.png")
        ImageList1.Images.SetKeyName(68, "New_Ico_Outcome_Blank_Sml.png")
        ImageList1.Images.SetKeyName(69, "New_Ico_Outcome_Sml.png")
        ImageList1.Images.SetKeyName(70, "New_Ico_Scene.png")
        ImageList1.Images.SetKeyName(71, "New_Ico_Scene_Sml.png")
        ImageList1.Images.SetKeyName(72, "New_Ico_Scene_Unused.png")
        ImageList1.Images.SetKeyName(73, "New_Ico_Scene_Unused_Sml.png")
        ImageList1.Images.SetKeyName(74, "New_Ico_Semaphore.png")
        ImageList1.Images.SetKeyName(75, "New_Ico_Semaphore_Sml.png")
        ImageList1.Images.SetKeyName(76, "New_Ico_T.png")
        ImageList1.Images.SetKeyName(77, "New_Ico_T_Sml.png")
        ImageList1.Images.SetKeyName(78, "New_Ico_Todo.png")
        ImageList1.Images.SetKeyName(79, "New_Ico_Todo_Sml.png")
        ImageList1.Images.SetKeyName(80, "New_Ico_Trash.png")
        ImageList1.Images.SetKeyName(81, "New_Ico_Trash_Sml.png")
        ImageList1.Images.SetKeyName(82, "New_Ico_Unused.png")
        ImageList1.Images.SetKeyName(83, "New_Ico_Unused_Sml.png")
        ImageList1.Images.SetKeyName(84, "New_Ico_Palette.png")
        ImageList1.Images.SetKeyName(85, "New_Ico_Palette_Sml.png")
        TimerExit.Interval = 120
        ctxRC.Items.AddRange(New System.Windows.Forms.ToolStripItem() {ctxCut, ctxCopy, ctxPaste, ToolStripSeparator5, ctxCutAsTitle, ctxCutAsDesc, tsbSepDict, ctxAddToDict, ToolStripSeparator7, ctxCharFromSelection, AddAsAlternateToToolStripMenuItem, ctxLocationFromSelection, ctxItemFromSelection, ToolStripSeparator18, InsertLinkToolStripMenuItem, ctxReplaceWith, ctxDictLookup, ctxThesLookup, ToolStripSeparator8, ctxFGColour, ctxBGColour, ToolStripSeparator6, FullScreenEditorToolStripMenu, FullScreenEditorWithMarginsToolStripMenuItem, TiledEditorWindowsToolStripMenuItem})
        ctxRC.Name = "ctxRC"
        ctxRC.Size = New System.Drawing.Size(310, 496)
        ctxCut.Name = "ctxCut"
        ctxCut.Size = New System.Drawing.Size(309, 24)
        ctxCut.Text = "Cut"
        ctxCopy.Name = "ctxCopy"
        ctxCopy.Size = New System.Drawing.Size(309, 24)
        ctxCopy.Text = "Copy"
        ctxPaste.Name = "ctxPaste"
        ctxPaste.Size = New System.Drawing.Size(309, 24)
        ctxPaste.Text = "Paste to project"
        ToolStripSeparator5.Name = "ToolStripSeparator5"
        ToolStripSeparator5.Size = New System.Drawing.Size(306, 6)
        ctxCutAsTitle.Name = "ctxCutAsTitle"
        ctxCutAsTitle.Size = New System.Drawing.Size(309, 24)
        ctxCutAsTitle.Text = "Cut selection as scene title"
        ctxCutAsDesc.Name = "ctxCutAsDesc"
        ctxCutAsDesc.Size = New System.Drawing.Size(309, 24)
        ctxCutAsDesc.Text = "Cut selection for scene description"
        tsbSepDict.Name = "tsbSepDict"
        tsbSepDict.Size = New System.Drawing.Size(306, 6)
        ctxAddToDict.Name = "ctxAddToDict"
        ctxAddToDict.Size = New System.Drawing.Size(309, 24)
        ctxAddToDict.Text = "Add selection to custom dictionary"
        ToolStripSeparator7.Name = "ToolStripSeparator7"
        ToolStripSeparator7.Size = New System.Drawing.Size(306, 6)
        ctxCharFromSelection.Name = "ctxCharFromSelection"
        ctxCharFromSelection.Size = New System.Drawing.Size(309, 24)
        ctxCharFromSelection.Text = "Create character from selection"
        AddAsAlternateToToolStripMenuItem.Name = "AddAsAlternateToToolStripMenuItem"
        AddAsAlternateToToolStripMenuItem.Size = New System.Drawing.Size(309, 24)
        AddAsAlternateToToolStripMenuItem.Text = "Alternate name for ..."
        ctxLocationFromSelection.Name = "ctxLocationFromSelection"
        ctxLocationFromSelection.Size = New System.Drawing.Size(309, 24)
        ctxLocationFromSelection.Text = "Create location from selection"
        ctxItemFromSelection.Name = "ctxItemFromSelection"
        ctxItemFromSelection.Size = New System.Drawing.Size(309, 24)
        ctxItemFromSelection.Text = "Create item from selection"
        ToolStripSeparator18.Name = "ToolStripSeparator18"
        ToolStripSeparator18.Size = New System.Drawing.Size(306, 6)
        InsertLinkToolStripMenuItem.Name = "InsertLinkToolStripMenuItem"
        InsertLinkToolStripMenuItem.Size = New System.Drawing.Size(309, 24)
        InsertLinkToolStripMenuItem.Text = "Insert link"
        ctxReplaceWith.Name = "ctxReplaceWith"
        ctxReplaceWith.Size = New System.Drawing.Size(309, 24)
        ctxReplaceWith.Text = "Replace With ..."
        ctxReplaceWith.Visible = False
        ctxDictLookup.Name = "ctxDictLookup"
        ctxDictLookup.Size = New System.Drawing.Size(309, 24)
        ctxDictLookup.Text = "Dictionary Lookup"
        ctxThesLookup.Name = "ctxThesLookup"
        ctxThesLookup.Size = New System.Drawing.Size(309, 24)
        ctxThesLookup.Text = "Thesaurus Lookup"
        ToolStripSeparator8.Name = "ToolStripSeparator8"
        ToolStripSeparator8.Size = New System.Drawing.Size(306, 6)
        ctxFGColour.Name = "ctxFGColour"
        ctxFGColour.Size = New System.Drawing.Size(309, 24)
        ctxFGColour.Text = "Set editor font colour"
        ctxFGColour.Visible = False
        ctxBGColour.Name = "ctxBGColour"
        ctxBGColour.Size = New System.Drawing.Size(309, 24)
        ctxBGColour.Text = "Set editor background colour"
        ctxBGColour.Visible = False
        ToolStripSeparator6.Name = "ToolStripSeparator6"
        ToolStripSeparator6.Size = New System.Drawing.Size(306, 6)
        ToolStripSeparator6.Visible = False
        FullScreenEditorToolStripMenu.Name = "FullScreenEditorToolStripMenu"
        FullScreenEditorToolStripMenu.Size = New System.Drawing.Size(309, 24)
        FullScreenEditorToolStripMenu.Text = "Full screen text editor"
        FullScreenEditorWithMarginsToolStripMenuItem.Name = "FullScreenEditorWithMarginsToolStripMenuItem"
        FullScreenEditorWithMarginsToolStripMenuItem.Size = New System.Drawing.Size(309, 24)
        FullScreenEditorWithMarginsToolStripMenuItem.Text = "Full screen editor with margins"
        TiledEditorWindowsToolStripMenuItem.Name = "TiledEditorWindowsToolStripMenuItem"
        TiledEditorWindowsToolStripMenuItem.Size = New System.Drawing.Size(309, 24)
        TiledEditorWindowsToolStripMenuItem.Text = "Tiled editor windows"
        TiledEditorWindowsToolStripMenuItem.Visible = False
        StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {tssStatus, tssChaptername, tssSceneWordCount, tssToCursor, tssToday, tssPrintStatus, tssSpeed, tssFilename})
        StatusStrip1.Location = New System.Drawing.Point(0, 601)
        StatusStrip1.MaximumSize = New System.Drawing.Size(0, 40)
        StatusStrip1.Name = "StatusStrip1"
        StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 18, 0)
        StatusStrip1.Size = New System.Drawing.Size(1052, 29)
        StatusStrip1.TabIndex = 0
        tssStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        tssStatus.Name = "tssStatus"
        tssStatus.Size = New System.Drawing.Size(21, 24)
        tssStatus.Text = "  "
        tssChaptername.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        tssChaptername.Name = "tssChaptername"
        tssChaptername.Size = New System.Drawing.Size(21, 24)
        tssChaptername.Text = "  "
        tssSceneWordCount.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        tssSceneWordCount.Name = "tssSceneWordCount"
        tssSceneWordCount.Size = New System.Drawing.Size(21, 24)
        tssSceneWordCount.Text = "  "
        tssToCursor.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        tssToCursor.Name = "tssToCursor"
        tssToCursor.Size = New System.Drawing.Size(21, 24)
        tssToCursor.Text = "  "
        tssToCursor.ToolTipText = "Word count to cursor position"
        tssToday.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        tssToday.Name = "tssToday"
        tssToday.Size = New System.Drawing.Size(25, 24)
        tssToday.Text = "   "
        tssPrintStatus.Name = "tssPrintStatus"
        tssPrintStatus.Size = New System.Drawing.Size(21, 24)
        tssPrintStatus.Text = "   "
        tssSpeed.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        tssSpeed.Name = "tssSpeed"
        tssSpeed.Size = New System.Drawing.Size(25, 24)
        tssSpeed.Text = "   "
        tssFilename.Name = "tssFilename"
        tssFilename.Size = New System.Drawing.Size(878, 24)
        tssFilename.Spring = True
        tssFilename.Text = " "
        tssFilename.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        TableChapterSceneSelect.AutoSize = True
        TableChapterSceneSelect.ColumnCount = 5
        TableChapterSceneSelect.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 58.82353!))
        TableChapterSceneSelect.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 59.0!))
        TableChapterSceneSelect.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 11.76471!))
        TableChapterSceneSelect.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 59.0!))
        TableChapterSceneSelect.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 29.41176!))
        TableChapterSceneSelect.Controls.Add(txtTitle, 0, 0)
        TableChapterSceneSelect.Controls.Add(Label1, 1, 0)
        TableChapterSceneSelect.Controls.Add(Label4, 3, 0)
        TableChapterSceneSelect.Controls.Add(cmbChapter, 2, 0)
        TableChapterSceneSelect.Controls.Add(cmbScene, 4, 0)
        TableChapterSceneSelect.Dock = System.Windows.Forms.DockStyle.Bottom
        TableChapterSceneSelect.Location = New System.Drawing.Point(0, 518)
        TableChapterSceneSelect.Margin = New System.Windows.Forms.Padding(0)
        TableChapterSceneSelect.MaximumSize = New System.Drawing.Size(0, 35)
        TableChapterSceneSelect.Name = "TableChapterSceneSelect"
        TableChapterSceneSelect.RowCount = 1
        TableChapterSceneSelect.RowStyles.Add(New System.Windows.Forms.RowStyle())
        TableChapterSceneSelect.Size = New System.Drawing.Size(1052, 35)
        TableChapterSceneSelect.TabIndex = 100
        Label1.AutoSize = True
        Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Label1.Location = New System.Drawing.Point(553, 0)
        Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label1.Name = "Label1"
        Label1.Padding = New System.Windows.Forms.Padding(4)
        Label1.Size = New System.Drawing.Size(51, 35)
        Label1.TabIndex = 1
        Label1.Text = "Ch:"
        Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label4.AutoSize = True
        Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Label4.Location = New System.Drawing.Point(721, 0)
        Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label4.Name = "Label4"
        Label4.Padding = New System.Windows.Forms.Padding(4)
        Label4.Size = New System.Drawing.Size(51, 35)
        Label4.TabIndex = 2
        Label4.Text = "Sc:"
        Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        cmbChapter.AccessibleName = "Select Chapter"
        cmbChapter.Dock = System.Windows.Forms.DockStyle.Fill
        cmbChapter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbChapter.FormattingEnabled = True
        cmbChapter.Location = New System.Drawing.Point(612, 4)
        cmbChapter.Margin = New System.Windows.Forms.Padding(4)
        cmbChapter.Name = "cmbChapter"
        cmbChapter.Size = New System.Drawing.Size(101, 28)
        cmbChapter.TabIndex = 3
        cmbChapter.TabStop = False
        cmbScene.AccessibleName = "Select Scene"
        cmbScene.Dock = System.Windows.Forms.DockStyle.Fill
        cmbScene.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbScene.FormattingEnabled = True
        cmbScene.Location = New System.Drawing.Point(780, 4)
        cmbScene.Margin = New System.Windows.Forms.Padding(4)
        cmbScene.Name = "cmbScene"
        cmbScene.Size = New System.Drawing.Size(268, 28)
        cmbScene.TabIndex = 4
        cmbScene.TabStop = False
        Panel2.AutoSize = True
        Panel2.Controls.Add(TableLayoutPanel6)
        Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Panel2.Location = New System.Drawing.Point(0, 553)
        Panel2.Margin = New System.Windows.Forms.Padding(4)
        Panel2.MaximumSize = New System.Drawing.Size(0, 48)
        Panel2.Name = "Panel2"
        Panel2.Padding = New System.Windows.Forms.Padding(4)
        Panel2.Size = New System.Drawing.Size(1052, 48)
        Panel2.TabIndex = 75
        TableLayoutPanel6.AutoSize = True
        TableLayoutPanel6.ColumnCount = 5
        TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        TableLayoutPanel6.Controls.Add(cmdPrev, 0, 0)
        TableLayoutPanel6.Controls.Add(cmdSaveAndExit, 4, 0)
        TableLayoutPanel6.Controls.Add(cmdNext, 1, 0)
        TableLayoutPanel6.Controls.Add(cmdSave, 3, 0)
        TableLayoutPanel6.Controls.Add(lblUnusedIndicator, 2, 0)
        TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Bottom
        TableLayoutPanel6.Location = New System.Drawing.Point(4, 0)
        TableLayoutPanel6.Margin = New System.Windows.Forms.Padding(4)
        TableLayoutPanel6.MinimumSize = New System.Drawing.Size(0, 42)
        TableLayoutPanel6.Name = "TableLayoutPanel6"
        TableLayoutPanel6.RowCount = 1
        TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        TableLayoutPanel6.Size = New System.Drawing.Size(1044, 44)
        TableLayoutPanel6.TabIndex = 26
        lblUnusedIndicator.AutoSize = True
        lblUnusedIndicator.Dock = System.Windows.Forms.DockStyle.Fill
        lblUnusedIndicator.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblUnusedIndicator.Location = New System.Drawing.Point(214, 0)
        lblUnusedIndicator.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        lblUnusedIndicator.Name = "lblUnusedIndicator"
        lblUnusedIndicator.Size = New System.Drawing.Size(565, 44)
        lblUnusedIndicator.TabIndex = 26
        lblUnusedIndicator.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        TimerFillFontCombo.Interval = 1000
        TableLayoutPanel8.ColumnCount = 2
        TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        TableLayoutPanel8.Controls.Add(ListView1, 0, 0)
        TableLayoutPanel8.Controls.Add(ListView2, 0, 0)
        TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        TableLayoutPanel8.Location = New System.Drawing.Point(3, 3)
        TableLayoutPanel8.Name = "TableLayoutPanel8"
        TableLayoutPanel8.RowCount = 1
        TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        TableLayoutPanel8.Size = New System.Drawing.Size(688, 437)
        TableLayoutPanel8.TabIndex = 0
        TimerSpeed.Enabled = True
        TimerSpeed.Interval = 1000
        PanelTabs.Controls.Add(TabControlMain)
        PanelTabs.Dock = System.Windows.Forms.DockStyle.Fill
        PanelTabs.Location = New System.Drawing.Point(0, 27)
        PanelTabs.Margin = New System.Windows.Forms.Padding(4)
        PanelTabs.Name = "PanelTabs"
        PanelTabs.Padding = New System.Windows.Forms.Padding(4)
        PanelTabs.Size = New System.Drawing.Size(1052, 491)
        PanelTabs.TabIndex = 0
        TabControlMain.Controls.Add(TabContent)
        TabControlMain.Controls.Add(TabDetails)
        TabControlMain.Controls.Add(TabCharacters)
        TabControlMain.Controls.Add(TabLocations)
        TabControlMain.Controls.Add(TabItems)
        TabControlMain.Controls.Add(TabNotes)
    End Sub

End Class
