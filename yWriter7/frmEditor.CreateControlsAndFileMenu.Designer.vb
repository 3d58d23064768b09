Partial Class frmEditor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdPrev = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdSaveAndExit = New System.Windows.Forms.Button()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.txtDesc = New System.Windows.Forms.RichTextBox()
        Me.lblGoal = New System.Windows.Forms.Label()
        Me.lblConflict = New System.Windows.Forms.Label()
        Me.lblOutcome = New System.Windows.Forms.Label()
        Me.optReaction = New System.Windows.Forms.RadioButton()
        Me.optAction = New System.Windows.Forms.RadioButton()
        Me.txtTags = New System.Windows.Forms.TextBox()
        Me.cmbViewpoint = New System.Windows.Forms.ComboBox()
        Me.cmdEditChar = New System.Windows.Forms.Button()
        Me.txtCharNotes = New System.Windows.Forms.RichTextBox()
        Me.ctxListsRC = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmAddListItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmEditListItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxCopyObjects = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxPasteObjects = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtCharDesc = New System.Windows.Forms.RichTextBox()
        Me.txtNotes = New System.Windows.Forms.RichTextBox()
        Me.cmdSelectImage = New System.Windows.Forms.Button()
        Me.chkAppendToPrev = New System.Windows.Forms.CheckBox()
        Me.chkWhenRTFChapters = New System.Windows.Forms.CheckBox()
        Me.cmdSwitchDateMode1 = New System.Windows.Forms.Button()
        Me.rtbMarkup = New System.Windows.Forms.RichTextBox()
        Me.cmdStore = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveAndExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.pbar1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuScene = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertScene = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewScene = New System.Windows.Forms.ToolStripMenuItem()
        Me.pbar12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrintScene = New System.Windows.Forms.ToolStripMenuItem()
        Me.scnsplit = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSplitScene0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSplitScene1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSplitScene2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSplitSceneCustom = New System.Windows.Forms.ToolStripMenuItem()
        Me.pbarsplit = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTop20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.pbaryb = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuyBook = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewInReverseOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoCtrlZToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoCtrlYToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuBarCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBarPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.pbarPaste = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindPrev = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClearSelectedHighlightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeThirdToFirstToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSpellMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInstallDictionary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCheckNow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSpellingOn = New System.Windows.Forms.ToolStripMenuItem()
        Me.RealtimeSpellCheckingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ChooseDictionariesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReloadTheDictionaryFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditorSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.HideFontBarToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMarkKnownChar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMarkKnownLocations = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMarkKnownItems = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClickableHyperlinksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SetupHighlightColoursToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpellingCharacterLocationItemColoursToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetFontColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetBackgroundColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CustomColoursToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetCharacterHighlightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetLocationsColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetItemsColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefaultsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.SetSpellCheckColourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDefaultSpellColour = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.LineSpacingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SingleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbOnePointTwoSpacing = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbOnePointFiveSpacing = New System.Windows.Forms.ToolStripMenuItem()
        Me.DoubleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetParagraphIndentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParagraphSpacingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.AllowTABInEditorWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UseRightctrlForDBCSEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayTextRighttoleftToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.CapitaliseFirstLetterOfSentenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlwaysCapitaliseIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TypewriterSoundsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigurePronunciationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWritingTips = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeyboardShortcutsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusRatingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpecialCodesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpecialKeywordshelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncludesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerWC = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TimerExit = New System.Windows.Forms.Timer(Me.components)
        Me.ctxRC = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxCutAsTitle = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxCutAsDesc = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbSepDict = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxAddToDict = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxCharFromSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddAsAlternateToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxLocationFromSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxItemFromSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsertLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxReplaceWith = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxDictLookup = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxThesLookup = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxFGColour = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxBGColour = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.FullScreenEditorToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FullScreenEditorWithMarginsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TiledEditorWindowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssChaptername = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssSceneWordCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssToCursor = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssToday = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssPrintStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssSpeed = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssFilename = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TableChapterSceneSelect = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbChapter = New System.Windows.Forms.ComboBox()
        Me.cmbScene = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblUnusedIndicator = New System.Windows.Forms.Label()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.TimerFillFontCombo = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.TimerSpeed = New System.Windows.Forms.Timer(Me.components)
        Me.PanelTabs = New System.Windows.Forms.Panel()
        Me.TabControlMain = New System.Windows.Forms.TabControl()
        Me.TabContent = New System.Windows.Forms.TabPage()
        Me.PanelMainTextPadding = New System.Windows.Forms.Panel()
        Me.txtMain = New LibLorbetoControls.RichTextBoxUndo(Me.components)
        Me.SplitterDesc = New System.Windows.Forms.Splitter()
        Me.PanelDescMain = New System.Windows.Forms.Panel()
        Me.ToolStripFontbar = New System.Windows.Forms.ToolStrip()
        Me.tsbCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsbCut = New System.Windows.Forms.ToolStripButton()
        Me.tsbPaste = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbBold = New System.Windows.Forms.ToolStripButton()
        Me.tsbItalic = New System.Windows.Forms.ToolStripButton()
        Me.tsbUnderline = New System.Windows.Forms.ToolStripButton()
        Me.tssStrikeThru = New System.Windows.Forms.ToolStripButton()
        Me.tssClearSelectedFormatting = New System.Windows.Forms.ToolStripButton()
        Me.cmdComment = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbReadAloud = New System.Windows.Forms.ToolStripButton()
        Me.tsbStopReading = New System.Windows.Forms.ToolStripButton()
        Me.tsbSetupSpeech = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmHighlight = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClearSelectedHighlightToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbLeftAlign = New System.Windows.Forms.ToolStripButton()
        Me.tsbAlignCentre = New System.Windows.Forms.ToolStripButton()
        Me.tsbAlignRight = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrevError = New System.Windows.Forms.ToolStripButton()
        Me.tsbNextError = New System.Windows.Forms.ToolStripButton()
        Me.tsbInsertImage = New System.Windows.Forms.ToolStripButton()
        Me.TabDetails = New System.Windows.Forms.TabPage()
        Me.PanelDescAlt = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbField0 = New System.Windows.Forms.ComboBox()
        Me.lblField2 = New System.Windows.Forms.Label()
        Me.cmbField2 = New System.Windows.Forms.ComboBox()
        Me.lblField3 = New System.Windows.Forms.Label()
        Me.lblField1 = New System.Windows.Forms.Label()
        Me.cmbField1 = New System.Windows.Forms.ComboBox()
        Me.cmbField3 = New System.Windows.Forms.ComboBox()
        Me.lblField0 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtOutcome = New System.Windows.Forms.TextBox()
        Me.txtConflict = New System.Windows.Forms.TextBox()
        Me.txtGoal = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.optSubplot = New System.Windows.Forms.RadioButton()
        Me.optPlot = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmbStatus = New System.Windows.Forms.ComboBox()
        Me.TabCharacters = New System.Windows.Forms.TabPage()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblSelectedCharTitle = New System.Windows.Forms.Label()
        Me.lblSelectedCharFullName = New System.Windows.Forms.Label()
        Me.lblSelectedCharID = New System.Windows.Forms.Label()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.ListCharUsed = New LibLorbetoControls.CustomControls.SJList()
        Me.ListCharAll = New LibLorbetoControls.CustomControls.SJList()
        Me.TabLocations = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.ListLocUsed = New LibLorbetoControls.CustomControls.SJList()
        Me.ListLocAll = New LibLorbetoControls.CustomControls.SJList()
        Me.TabItems = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        Me.ListItemsUsed = New LibLorbetoControls.CustomControls.SJList()
        Me.ListItemsAll = New LibLorbetoControls.CustomControls.SJList()
        Me.TabNotes = New System.Windows.Forms.TabPage()
        Me.tabImage = New System.Windows.Forms.TabPage()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.txtImageFile = New System.Windows.Forms.TextBox()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.Image2 = New System.Windows.Forms.PictureBox()
        Me.lblImageData = New System.Windows.Forms.Label()
        Me.TabExporting = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.PanelTagSelection = New System.Windows.Forms.Panel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.PanelAllTags = New System.Windows.Forms.Panel()
        Me.ListAllTags = New System.Windows.Forms.ListBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PanelExporterTag = New System.Windows.Forms.Panel()
        Me.ListActiveTags = New System.Windows.Forms.ListBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.chkExporterTagPresent = New System.Windows.Forms.CheckBox()
        Me.PanelExportCondAll = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PanelSpecificExportOpts = New System.Windows.Forms.Panel()
        Me.chkWhenHTML = New System.Windows.Forms.CheckBox()
        Me.chkWhenText = New System.Windows.Forms.CheckBox()
        Me.chkWhenRTF = New System.Windows.Forms.CheckBox()
        Me.chkWhenLatex = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.optConditions = New System.Windows.Forms.RadioButton()
        Me.optAlways = New System.Windows.Forms.RadioButton()
        Me.tabTime = New System.Windows.Forms.TabPage()
        Me.fraDHM = New System.Windows.Forms.GroupBox()
        Me.cmbHour = New System.Windows.Forms.ComboBox()
        Me.txtDay = New System.Windows.Forms.TextBox()
        Me.cmbMinute = New System.Windows.Forms.ComboBox()
        Me._Label7_0 = New System.Windows.Forms.Label()
        Me._Label7_1 = New System.Windows.Forms.Label()
        Me._Label7_2 = New System.Windows.Forms.Label()
        Me.fraSpecificDateTime = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmdSwitchDateMode2 = New System.Windows.Forms.Button()
        Me.lblSpecificTime = New System.Windows.Forms.Label()
        Me.lblSpecificDate = New System.Windows.Forms.Label()
        Me.fraLasts = New System.Windows.Forms.GroupBox()
        Me.cmbLastsHours = New System.Windows.Forms.ComboBox()
        Me.txtLastsDays = New System.Windows.Forms.TextBox()
        Me.cmbLastsMinutes = New System.Windows.Forms.ComboBox()
        Me._Label7_5 = New System.Windows.Forms.Label()
        Me._Label7_4 = New System.Windows.Forms.Label()
        Me._Label7_3 = New System.Windows.Forms.Label()
        Me.tabMarkup = New System.Windows.Forms.TabPage()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TabControlDebug = New System.Windows.Forms.TabControl()
        Me.TabPageDebugMarkup = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblRawMarkup = New System.Windows.Forms.Label()
        Me.TabPageDebugRawRTF = New System.Windows.Forms.TabPage()
        Me.rtbRawRTF = New System.Windows.Forms.RichTextBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TabPageDebugGeneratedRTF = New System.Windows.Forms.TabPage()
        Me.rtbGenRTF = New System.Windows.Forms.RichTextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TabPageDebugPlainText = New System.Windows.Forms.TabPage()
        Me.rtbPlainText = New System.Windows.Forms.RichTextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TimerBackup = New System.Windows.Forms.Timer(Me.components)
        Me.ctxListsRC.SuspendLayout()
        Me.MainMenu1.SuspendLayout()
        Me.ctxRC.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.TableChapterSceneSelect.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.PanelTabs.SuspendLayout()
        Me.TabControlMain.SuspendLayout()
        Me.TabContent.SuspendLayout()
        Me.PanelMainTextPadding.SuspendLayout()
        Me.PanelDescMain.SuspendLayout()
        Me.ToolStripFontbar.SuspendLayout()
        Me.TabDetails.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabCharacters.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TabLocations.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.TabItems.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.TabNotes.SuspendLayout()
        Me.tabImage.SuspendLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabExporting.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.PanelTagSelection.SuspendLayout()
        Me.PanelAllTags.SuspendLayout()
        Me.PanelExporterTag.SuspendLayout()
        Me.PanelExportCondAll.SuspendLayout()
        Me.PanelSpecificExportOpts.SuspendLayout()
        Me.tabTime.SuspendLayout()
        Me.fraDHM.SuspendLayout()
        Me.fraSpecificDateTime.SuspendLayout()
        Me.fraLasts.SuspendLayout()
        Me.tabMarkup.SuspendLayout()
        Me.TabControlDebug.SuspendLayout()
        Me.TabPageDebugMarkup.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabPageDebugRawRTF.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.TabPageDebugGeneratedRTF.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPageDebugPlainText.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdPrev
        '
        Me.cmdPrev.AccessibleName = "Previous Scene"
        Me.cmdPrev.AutoSize = True
        Me.cmdPrev.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdPrev.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdPrev.Location = New System.Drawing.Point(1, 1)
        Me.cmdPrev.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdPrev.MinimumSize = New System.Drawing.Size(103, 36)
        Me.cmdPrev.Name = "cmdPrev"
        Me.cmdPrev.Size = New System.Drawing.Size(103, 42)
        Me.cmdPrev.TabIndex = 22
        Me.cmdPrev.Text = "&Prev"
        Me.ToolTip1.SetToolTip(Me.cmdPrev, "Save and display previous scene")
        Me.cmdPrev.UseVisualStyleBackColor = True
        '
        'cmdNext
        '
        Me.cmdNext.AccessibleName = "Next Scene"
        Me.cmdNext.AutoSize = True
        Me.cmdNext.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdNext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdNext.Location = New System.Drawing.Point(106, 1)
        Me.cmdNext.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdNext.MinimumSize = New System.Drawing.Size(103, 36)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(103, 42)
        Me.cmdNext.TabIndex = 23
        Me.cmdNext.Text = "&Next"
        Me.ToolTip1.SetToolTip(Me.cmdNext, "Save and show next scene")
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.AccessibleName = "Save"
        Me.cmdSave.AutoSize = True
        Me.cmdSave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdSave.Location = New System.Drawing.Point(784, 1)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdSave.MinimumSize = New System.Drawing.Size(103, 36)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(103, 42)
        Me.cmdSave.TabIndex = 24
        Me.cmdSave.Text = "&Save"
        Me.ToolTip1.SetToolTip(Me.cmdSave, "Save current scene")
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdSaveAndExit
        '
        Me.cmdSaveAndExit.AccessibleName = "Save and exit"
        Me.cmdSaveAndExit.AutoSize = True
        Me.cmdSaveAndExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdSaveAndExit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdSaveAndExit.Location = New System.Drawing.Point(889, 1)
        Me.cmdSaveAndExit.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdSaveAndExit.MinimumSize = New System.Drawing.Size(154, 36)
        Me.cmdSaveAndExit.Name = "cmdSaveAndExit"
        Me.cmdSaveAndExit.Size = New System.Drawing.Size(154, 42)
        Me.cmdSaveAndExit.TabIndex = 25
        Me.cmdSaveAndExit.Text = "Save and &Exit"
        Me.ToolTip1.SetToolTip(Me.cmdSaveAndExit, "Save and close")
        Me.cmdSaveAndExit.UseVisualStyleBackColor = True
        '
        'txtTitle
        '
        Me.txtTitle.AcceptsReturn = True
        Me.txtTitle.AccessibleName = "Scene Title"
        Me.txtTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTitle.Location = New System.Drawing.Point(4, 4)
        Me.txtTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTitle.MaxLength = 0
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(541, 27)
        Me.txtTitle.TabIndex = 1
        Me.txtTitle.Text = "New Scene"
        Me.ToolTip1.SetToolTip(Me.txtTitle, "A one-line title for this scene")
        '
        'txtDesc
        '
        Me.txtDesc.AcceptsTab = True
        Me.txtDesc.AccessibleName = "Scene Description"
        Me.txtDesc.BackColor = System.Drawing.SystemColors.Window
        Me.txtDesc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDesc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDesc.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDesc.Location = New System.Drawing.Point(3, 3)
        Me.txtDesc.Margin = New System.Windows.Forms.Padding(8, 4, 8, 4)
        Me.txtDesc.MaxLength = 0
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtDesc.Size = New System.Drawing.Size(1022, 78)
        Me.txtDesc.TabIndex = 59
        Me.txtDesc.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtDesc, "A summary of the scene content (Used to generate the auto synopsis)")
        '
        'lblGoal
        '
        Me.lblGoal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblGoal.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGoal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblGoal.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblGoal.Location = New System.Drawing.Point(4, 4)
        Me.lblGoal.Margin = New System.Windows.Forms.Padding(4)
        Me.lblGoal.Name = "lblGoal"
        Me.lblGoal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGoal.Size = New System.Drawing.Size(143, 21)
        Me.lblGoal.TabIndex = 26
        Me.lblGoal.Text = "Goal"
        Me.lblGoal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblGoal, "Goal")
        '
        'lblConflict
        '
        Me.lblConflict.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblConflict.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConflict.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblConflict.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblConflict.Location = New System.Drawing.Point(4, 33)
        Me.lblConflict.Margin = New System.Windows.Forms.Padding(4)
        Me.lblConflict.Name = "lblConflict"
        Me.lblConflict.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConflict.Size = New System.Drawing.Size(143, 21)
        Me.lblConflict.TabIndex = 25
        Me.lblConflict.Text = "Conflict"
        Me.lblConflict.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblConflict, "Conflict")
        '
        'lblOutcome
        '
        Me.lblOutcome.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblOutcome.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOutcome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOutcome.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblOutcome.Location = New System.Drawing.Point(4, 62)
        Me.lblOutcome.Margin = New System.Windows.Forms.Padding(4)
        Me.lblOutcome.Name = "lblOutcome"
        Me.lblOutcome.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOutcome.Size = New System.Drawing.Size(143, 23)
        Me.lblOutcome.TabIndex = 24
        Me.lblOutcome.Text = "Outcome"
        Me.lblOutcome.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblOutcome, "Outcome")
        '
        'optReaction
        '
        Me.optReaction.AccessibleName = "Reaction scene"
        Me.optReaction.Location = New System.Drawing.Point(168, 25)
        Me.optReaction.Margin = New System.Windows.Forms.Padding(4)
        Me.optReaction.Name = "optReaction"
        Me.optReaction.Size = New System.Drawing.Size(132, 25)
        Me.optReaction.TabIndex = 2
        Me.optReaction.Text = "Reaction"
        Me.ToolTip1.SetToolTip(Me.optReaction, "A scene where characters react to events in the previous scene")
        Me.optReaction.UseVisualStyleBackColor = True
        '
        'optAction
        '
        Me.optAction.AccessibleName = "Action Scene"
        Me.optAction.Checked = True
        Me.optAction.Location = New System.Drawing.Point(40, 26)
        Me.optAction.Margin = New System.Windows.Forms.Padding(4)
        Me.optAction.Name = "optAction"
        Me.optAction.Size = New System.Drawing.Size(94, 24)
        Me.optAction.TabIndex = 1
        Me.optAction.TabStop = True
        Me.optAction.Text = "Action"
        Me.ToolTip1.SetToolTip(Me.optAction, "A scene where characters initiate events")
        Me.optAction.UseVisualStyleBackColor = True
        '
        'txtTags
        '
        Me.txtTags.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTags.Location = New System.Drawing.Point(153, 25)
        Me.txtTags.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTags.Name = "txtTags"
        Me.txtTags.Size = New System.Drawing.Size(496, 27)
        Me.txtTags.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.txtTags, "Separate with ;")
        '
        'cmbViewpoint
        '
        Me.cmbViewpoint.AccessibleName = "Viewpoint character"
        Me.cmbViewpoint.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbViewpoint.BackColor = System.Drawing.SystemColors.Window
        Me.cmbViewpoint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbViewpoint.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbViewpoint.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbViewpoint.Location = New System.Drawing.Point(164, 401)
        Me.cmbViewpoint.Margin = New System.Windows.Forms.Padding(4, 9, 4, 4)
        Me.cmbViewpoint.MaxDropDownItems = 12
        Me.cmbViewpoint.Name = "cmbViewpoint"
        Me.cmbViewpoint.Size = New System.Drawing.Size(319, 28)
        Me.cmbViewpoint.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cmbViewpoint, "Viewpoint character for this scene")
        '
        'cmdEditChar
        '
        Me.cmdEditChar.AccessibleName = "Edit Character"
        Me.cmdEditChar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEditChar.AutoSize = True
        Me.cmdEditChar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEditChar.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEditChar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEditChar.Location = New System.Drawing.Point(509, 399)
        Me.cmdEditChar.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdEditChar.Name = "cmdEditChar"
        Me.cmdEditChar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEditChar.Size = New System.Drawing.Size(114, 31)
        Me.cmdEditChar.TabIndex = 4
        Me.cmdEditChar.Text = "Edit"
        Me.ToolTip1.SetToolTip(Me.cmdEditChar, "Edit selected character")
        Me.cmdEditChar.UseVisualStyleBackColor = True
        '
        'txtCharNotes
        '
        Me.txtCharNotes.BackColor = System.Drawing.SystemColors.Window
        Me.txtCharNotes.ContextMenuStrip = Me.ctxListsRC
        Me.txtCharNotes.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtCharNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCharNotes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCharNotes.HideSelection = False
        Me.txtCharNotes.Location = New System.Drawing.Point(512, 4)
        Me.txtCharNotes.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCharNotes.MaxLength = 0
        Me.txtCharNotes.Name = "txtCharNotes"
        Me.txtCharNotes.ReadOnly = True
        Me.txtCharNotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCharNotes.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtCharNotes.Size = New System.Drawing.Size(500, 163)
        Me.txtCharNotes.TabIndex = 58
        Me.txtCharNotes.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtCharNotes, "Double-click to edit")
        '
        'ctxListsRC
        '
        Me.ctxListsRC.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAddListItem, Me.tsmEditListItem, Me.ToolStripSeparator23, Me.ctxCopyObjects, Me.ctxPasteObjects})
        Me.ctxListsRC.Name = "ctxCharRC"
        Me.ctxListsRC.Size = New System.Drawing.Size(182, 106)
        '
        'tsmAddListItem
        '
        Me.tsmAddListItem.Name = "tsmAddListItem"
        Me.tsmAddListItem.Size = New System.Drawing.Size(181, 24)
        Me.tsmAddListItem.Text = "New"
        '
        'tsmEditListItem
        '
        Me.tsmEditListItem.Name = "tsmEditListItem"
        Me.tsmEditListItem.Size = New System.Drawing.Size(181, 24)
        Me.tsmEditListItem.Text = "Edit"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(178, 6)
        '
        'ctxCopyObjects
        '
        Me.ctxCopyObjects.Name = "ctxCopyObjects"
        Me.ctxCopyObjects.Size = New System.Drawing.Size(181, 24)
        Me.ctxCopyObjects.Text = "Copy"
        '
        'ctxPasteObjects
        '
        Me.ctxPasteObjects.Name = "ctxPasteObjects"
        Me.ctxPasteObjects.Size = New System.Drawing.Size(181, 24)
        Me.ctxPasteObjects.Text = "Paste to project"
        '
        'txtCharDesc
        '
        Me.txtCharDesc.AccessibleName = "Character Description"
        Me.txtCharDesc.BackColor = System.Drawing.SystemColors.Window
        Me.txtCharDesc.ContextMenuStrip = Me.ctxListsRC
        Me.txtCharDesc.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtCharDesc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCharDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCharDesc.HideSelection = False
        Me.txtCharDesc.Location = New System.Drawing.Point(4, 4)
        Me.txtCharDesc.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCharDesc.MaxLength = 0
        Me.txtCharDesc.Name = "txtCharDesc"
        Me.txtCharDesc.ReadOnly = True
        Me.txtCharDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCharDesc.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtCharDesc.Size = New System.Drawing.Size(500, 163)
        Me.txtCharDesc.TabIndex = 55
        Me.txtCharDesc.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtCharDesc, "Character description - Double-click to edit")
        '
        'txtNotes
        '
        Me.txtNotes.AcceptsTab = True
        Me.txtNotes.BackColor = System.Drawing.SystemColors.Window
        Me.txtNotes.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNotes.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNotes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNotes.Location = New System.Drawing.Point(4, 4)
        Me.txtNotes.Margin = New System.Windows.Forms.Padding(4)
        Me.txtNotes.MaxLength = 0
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNotes.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(1028, 448)
        Me.txtNotes.TabIndex = 53
        Me.txtNotes.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtNotes, "Enter any notes relevant to this scene")
        '
        'cmdSelectImage
        '
        Me.cmdSelectImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSelectImage.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectImage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectImage.Location = New System.Drawing.Point(937, 22)
        Me.cmdSelectImage.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSelectImage.Name = "cmdSelectImage"
        Me.cmdSelectImage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectImage.Size = New System.Drawing.Size(86, 48)
        Me.cmdSelectImage.TabIndex = 27
        Me.cmdSelectImage.Text = "Select"
        Me.ToolTip1.SetToolTip(Me.cmdSelectImage, "I recommend a size no larger than 300-400 pixels wide. Huge images will be slow t" &
        "o load and should be resampled first.")
        Me.cmdSelectImage.UseVisualStyleBackColor = True
        '
        'chkAppendToPrev
        '
        Me.chkAppendToPrev.Location = New System.Drawing.Point(34, 346)
        Me.chkAppendToPrev.Margin = New System.Windows.Forms.Padding(4)
        Me.chkAppendToPrev.Name = "chkAppendToPrev"
        Me.chkAppendToPrev.Size = New System.Drawing.Size(324, 24)
        Me.chkAppendToPrev.TabIndex = 19
        Me.chkAppendToPrev.Text = "Append to previous scene"
        Me.ToolTip1.SetToolTip(Me.chkAppendToPrev, "When ticked, this scene is printed/exported as part of the previous scene.")
        Me.chkAppendToPrev.UseVisualStyleBackColor = True
        '
        'chkWhenRTFChapters
        '
        Me.chkWhenRTFChapters.Location = New System.Drawing.Point(4, 126)
        Me.chkWhenRTFChapters.Margin = New System.Windows.Forms.Padding(4)
        Me.chkWhenRTFChapters.Name = "chkWhenRTFChapters"
        Me.chkWhenRTFChapters.Size = New System.Drawing.Size(251, 24)
        Me.chkWhenRTFChapters.TabIndex = 0
        Me.chkWhenRTFChapters.Text = "Exporting RTF Chapters"
        Me.ToolTip1.SetToolTip(Me.chkWhenRTFChapters, "When exporting RTF to individual chapters")
        Me.chkWhenRTFChapters.UseVisualStyleBackColor = True
        '
        'cmdSwitchDateMode1
        '
        Me.cmdSwitchDateMode1.AccessibleName = "Switch to Specific Time"
        Me.cmdSwitchDateMode1.Location = New System.Drawing.Point(381, 25)
        Me.cmdSwitchDateMode1.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSwitchDateMode1.Name = "cmdSwitchDateMode1"
        Me.cmdSwitchDateMode1.Size = New System.Drawing.Size(115, 42)
        Me.cmdSwitchDateMode1.TabIndex = 12
        Me.cmdSwitchDateMode1.Text = "Switch Mode"
        Me.ToolTip1.SetToolTip(Me.cmdSwitchDateMode1, "Switch to other date mode")
        Me.cmdSwitchDateMode1.UseVisualStyleBackColor = True
        '
        'rtbMarkup
        '
        Me.rtbMarkup.AcceptsTab = True
        Me.rtbMarkup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbMarkup.Location = New System.Drawing.Point(3, 3)
        Me.rtbMarkup.Name = "rtbMarkup"
        Me.rtbMarkup.Size = New System.Drawing.Size(982, 215)
        Me.rtbMarkup.TabIndex = 0
        Me.rtbMarkup.Text = ""
        Me.ToolTip1.SetToolTip(Me.rtbMarkup, "Warning - closing the editor will not save the contents of this window!")
        '
        'cmdStore
        '
        Me.cmdStore.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdStore.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdStore.Location = New System.Drawing.Point(869, 5)
        Me.cmdStore.Name = "cmdStore"
        Me.cmdStore.Size = New System.Drawing.Size(107, 31)
        Me.cmdStore.TabIndex = 2
        Me.cmdStore.Text = "Store"
        Me.ToolTip1.SetToolTip(Me.cmdStore, "Transfers the markup back to the scene window (in rtf format)")
        Me.cmdStore.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.AllowDrop = True
        Me.ListView1.BackColor = System.Drawing.SystemColors.Window
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.ListView1.ContextMenuStrip = Me.ctxListsRC
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(347, 3)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(338, 431)
        Me.ListView1.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.ListView1, "Double-click to edit")
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "All"
        Me.ColumnHeader2.Width = 315
        '
        'ListView2
        '
        Me.ListView2.AllowDrop = True
        Me.ListView2.BackColor = System.Drawing.SystemColors.Window
        Me.ListView2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4})
        Me.ListView2.ContextMenuStrip = Me.ctxListsRC
        Me.ListView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView2.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListView2.FullRowSelect = True
        Me.ListView2.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView2.HideSelection = False
        Me.ListView2.Location = New System.Drawing.Point(3, 3)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(338, 431)
        Me.ListView2.TabIndex = 29
        Me.ToolTip1.SetToolTip(Me.ListView2, "Double-click to edit")
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Present in scene"
        Me.ColumnHeader4.Width = 318
        '
        'MainMenu1
        '
        Me.MainMenu1.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuScene, Me.mnuEdit, Me.mnuSpellMenu, Me.SettingsToolStripMenuItem, Me.mnuHelp})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MainMenu1.Size = New System.Drawing.Size(1052, 27)
        Me.MainMenu1.TabIndex = 72
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSave, Me.mnuSaveAndExit, Me.pbar1, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(41, 23)
        Me.mnuFile.Text = "File"
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Size = New System.Drawing.Size(158, 24)
        Me.mnuSave.Text = "Save"
        '
        'mnuSaveAndExit
        '
        Me.mnuSaveAndExit.Name = "mnuSaveAndExit"
        Me.mnuSaveAndExit.Size = New System.Drawing.Size(158, 24)
        Me.mnuSaveAndExit.Text = "Save and Exit"
        '
        'pbar1
        '
        Me.pbar1.Name = "pbar1"
        Me.pbar1.Size = New System.Drawing.Size(155, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(158, 24)
        Me.mnuExit.Text = "Close"
        '
        'mnuScene
        '
        Me.mnuScene.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuInsertScene, Me.mnuNewScene, Me.pbar12, Me.mnuPrintScene, Me.scnsplit, Me.mnuSplitScene0, Me.mnuSplitScene1, Me.mnuSplitScene2, Me.mnuSplitSceneCustom, Me.pbarsplit, Me.mnuTop20, Me.pbaryb, Me.mnuyBook, Me.ViewInReverseOrderToolStripMenuItem, Me.ClearImageToolStripMenuItem})
        Me.mnuScene.Name = "mnuScene"
        Me.mnuScene.Size = New System.Drawing.Size(56, 23)
        Me.mnuScene.Text = "Scene"
        '
        'mnuInsertScene
        '
        Me.mnuInsertScene.Name = "mnuInsertScene"
        Me.mnuInsertScene.Size = New System.Drawing.Size(251, 24)
        Me.mnuInsertScene.Text = "Insert Scene (before current)"
        '
        'mnuNewScene
        '
        Me.mnuNewScene.Name = "mnuNewScene"
        Me.mnuNewScene.Size = New System.Drawing.Size(251, 24)
        Me.mnuNewScene.Text = "Add Scene (after current)"
        '
        'pbar12
        '
        Me.pbar12.Name = "pbar12"
        Me.pbar12.Size = New System.Drawing.Size(248, 6)
        '
        'mnuPrintScene
        '
        Me.mnuPrintScene.Name = "mnuPrintScene"
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

End Class
