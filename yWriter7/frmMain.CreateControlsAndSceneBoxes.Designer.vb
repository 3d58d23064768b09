Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        ToolTip1 = New ToolTip(components)
        txtChapterDesc = New RichTextBox()
        txtDesc = New RichTextBox()
        txtBody = New RichTextBox()
        lblGoal = New Label()
        lblConflict = New Label()
        lblOutcome = New Label()
        txtSceneNotes = New RichTextBox()
        txtOutcome = New TextBox()
        txtConflict = New TextBox()
        txtGoal = New TextBox()
        txtNoteEditor = New RichTextBox()
        ctxScenes = New ContextMenuStrip(components)
        ctxAddNewScene = New ToolStripMenuItem()
        ctxEditSelected = New ToolStripMenuItem()
        tsmRemoveBlankLines = New ToolStripMenuItem()
        ToolStripSeparator34 = New ToolStripSeparator()
        ctxCutScenes = New ToolStripMenuItem()
        ctxPasteScenes = New ToolStripMenuItem()
        DuplicateThisSceneToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator39 = New ToolStripSeparator()
        OpenRTFWithDefaultEditorToolStripMenuItem = New ToolStripMenuItem()
        FinishedWithExternalEditorToolStripMenuItem = New ToolStripMenuItem()
        OpenContainingFolderToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator1 = New ToolStripSeparator()
        SceneTypeToolStripMenuItem = New ToolStripMenuItem()
        ctxSetSceneTypeNormal = New ToolStripMenuItem()
        ctxSetSceneTypeNotes = New ToolStripMenuItem()
        ctxSetSceneTypeTodo = New ToolStripMenuItem()
        ctxSetSceneTypeUnused = New ToolStripMenuItem()
        ctxSetStatus = New ToolStripMenuItem()
        ToolStripSeparator2 = New ToolStripSeparator()
        ctxRemoveSelected = New ToolStripMenuItem()
        ToolStripSeparator43 = New ToolStripSeparator()
        mnuConvYW2Scn = New ToolStripMenuItem()
        tsbCreateScenesAndChaptersFromScene = New ToolStripMenuItem()
        ToolStripSeparator12 = New ToolStripSeparator()
        ctxScenesToClipboard = New ToolStripMenuItem()
        ctxPasteScenesFromClipboard = New ToolStripMenuItem()
        ctxChapters = New ContextMenuStrip(components)
        ctxCutChapters = New ToolStripMenuItem()
        ctxPasteChapters = New ToolStripMenuItem()
        mnuExportSelectedChapters = New ToolStripMenuItem()
        ToRTFToolStripMenuItem = New ToolStripMenuItem()
        ToDocXToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator22 = New ToolStripSeparator()
        ctxChapNew = New ToolStripMenuItem()
        ctxChapEdit = New ToolStripMenuItem()
        ToolStripSeparator5 = New ToolStripSeparator()
        ctxRemoveSelectedChapters = New ToolStripMenuItem()
        ToolStripSeparator41 = New ToolStripSeparator()
        ChapterTypeToolStripMenuItem = New ToolStripMenuItem()
        ctxSetChapterTypeNormal = New ToolStripMenuItem()
        ctxSetChapterTypeNotes = New ToolStripMenuItem()
        ctxSetChapterTypeTodo = New ToolStripMenuItem()
        ctxSetChapterTypeUnused = New ToolStripMenuItem()
        ToolStripSeparator40 = New ToolStripSeparator()
        tsmCopyChapters = New ToolStripMenuItem()
        tsmPasteChapters = New ToolStripMenuItem()
        ToolStripSeparator47 = New ToolStripSeparator()
        tsmNewSection = New ToolStripMenuItem()
        ToolStripSeparator11 = New ToolStripSeparator()
        tsmMarkAs = New ToolStripMenuItem()
        ctxEndFrontmatter = New ToolStripMenuItem()
        ctxChapMarkStart = New ToolStripMenuItem()
        ctxChapMarkMiddle = New ToolStripMenuItem()
        ctxChapMarkEnd = New ToolStripMenuItem()
        ctxStartBackmatter = New ToolStripMenuItem()
        ctxNotes = New ContextMenuStrip(components)
        NewNoteToolStripMenuItem = New ToolStripMenuItem()
        ctxCopyProjectNote = New ToolStripMenuItem()
        ctxPasteProjectNote = New ToolStripMenuItem()
        ToolStripSeparator26 = New ToolStripSeparator()
        PrintSelectedNotesToolStripMenuItem = New ToolStripMenuItem()
        PrintAllNotesToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator24 = New ToolStripSeparator()
        DeleteNoteToolStripMenuItem = New ToolStripMenuItem()
        TabControlScene = New TabControl()
        tabSceneContent = New TabPage()
        tabSceneDescription = New TabPage()
        tabSceneCharacters = New TabPage()
        TableLayoutPanel4 = New TableLayoutPanel()
        SJLCharAll = New LibLorbetoControls.CustomControls.SJList()
        SJLCharUsed = New LibLorbetoControls.CustomControls.SJList()
        tabSceneLocations = New TabPage()
        TableLayoutPanel2 = New TableLayoutPanel()
        SJLLocUsed = New LibLorbetoControls.CustomControls.SJList()
        ctxSJLRC = New ContextMenuStrip(components)
        ctxSetVPSJ = New ToolStripMenuItem()
        ctxAddToAllSelectedScenes = New ToolStripMenuItem()
        ctxRemoveSJ = New ToolStripMenuItem()
        ToolStripSeparator45 = New ToolStripSeparator()
        ctxEditSJ = New ToolStripMenuItem()
        ctxAddNewSJ = New ToolStripMenuItem()
        ToolStripSeparator46 = New ToolStripSeparator()
        ctxCopySJ = New ToolStripMenuItem()
        ctxPasteSJ = New ToolStripMenuItem()
        SJLLocAll = New LibLorbetoControls.CustomControls.SJList()
        tabSceneItems = New TabPage()
        TableLayoutPanel1 = New TableLayoutPanel()
        SJLItemsUsed = New LibLorbetoControls.CustomControls.SJList()
        SJLItemsAll = New LibLorbetoControls.CustomControls.SJList()
        tabSceneNotes = New TabPage()
        tabSceneGoals = New TabPage()
        cmdSaveGoals = New Button()
        TableLayoutGoals = New TableLayoutPanel()
        ImageList1 = New ImageList(components)
        ctxAllListsRCOLD = New ContextMenuStrip(components)
        ctxAddToAllSel = New ToolStripMenuItem()
        ctxRemoveFromAllSel = New ToolStripMenuItem()
        ToolStripSeparator18 = New ToolStripSeparator()
        tsmAddNewItem = New ToolStripMenuItem()
        ctxCopySceneThings2 = New ToolStripMenuItem()
        ctxPasteSceneThings2 = New ToolStripMenuItem()
        ctxListsRCOLD = New ContextMenuStrip(components)
        ctxSetVP = New ToolStripMenuItem()
        ctxRemoveFromScene = New ToolStripMenuItem()
        ToolStripSeparator4 = New ToolStripSeparator()
        ctxEditListItem = New ToolStripMenuItem()
        AddNewToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator42 = New ToolStripSeparator()
        ctxCopySceneThings = New ToolStripMenuItem()
        ctxPasteSceneThings = New ToolStripMenuItem()
        MainMenu1 = New MenuStrip()
        mnuProject = New ToolStripMenuItem()
        mnuNewProj = New ToolStripMenuItem()
        mnuProjectWizard = New ToolStripMenuItem()
        pbarcreatetext = New ToolStripSeparator()
        mnuLoadProj = New ToolStripMenuItem()
        OpenProjectFolderToolStripMenuItem = New ToolStripMenuItem()
        mnuOpenRecent = New ToolStripMenuItem()
        ImportFileToolStripMenuItem = New ToolStripMenuItem()
        mnuImportProject = New ToolStripMenuItem()
        mnuImportSceneFile = New ToolStripMenuItem()
        ToolStripSeparator6 = New ToolStripSeparator()
        mnuImportyWriter2 = New ToolStripMenuItem()
        mnuImportyWriter3 = New ToolStripMenuItem()
        mnuImportyWriter4 = New ToolStripMenuItem()
        ImportDataToolStripMenuItem = New ToolStripMenuItem()
        ScenesToolStripMenuItem = New ToolStripMenuItem()
        ImportCharactersToolStripMenuItem = New ToolStripMenuItem()
        ImportLocationsToolStripMenuItem = New ToolStripMenuItem()
        ImportItemsToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator16 = New ToolStripSeparator()
        AppendYWriter5ProjectToolStripMenuItem = New ToolStripMenuItem()
        ApplyOutlineToolStripMenuItem = New ToolStripMenuItem()
        pbart = New ToolStripSeparator()
        mnuPrintProject = New ToolStripMenuItem()
        ToolStripSeparator25 = New ToolStripSeparator()
        mnuSaveProj = New ToolStripMenuItem()
        mnuSaveAs = New ToolStripMenuItem()
        mnuExportProj = New ToolStripMenuItem()
        mnuExportHTML = New ToolStripMenuItem()
        mnuCombineFiles = New ToolStripMenuItem()
        ToTextIndividualScenesToolStripMenuItem = New ToolStripMenuItem()
        mnuExportToRTF = New ToolStripMenuItem()
        tsmExportRTFChapters = New ToolStripMenuItem()
        tsmToDocX = New ToolStripMenuItem()
        ToolStripSeparator29 = New ToolStripSeparator()
        tsbExportToLaTeX = New ToolStripMenuItem()
        LaTeXHelpToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator30 = New ToolStripSeparator()
        tsmExportToEpubNew = New ToolStripMenuItem()
        ToEbookToolStripMenuItem = New ToolStripMenuItem()
        ToEbooktoChaptersToolStripMenuItem = New ToolStripMenuItem()
        ToEbookchaptersBodyOnlyToolStripMenuItem = New ToolStripMenuItem()
        EbookHelpToolStripMenuItem = New ToolStripMenuItem()
        mnuExportNano = New ToolStripMenuItem()
        mnuExportOutline = New ToolStripMenuItem()
        mnuSaveSynopsis = New ToolStripMenuItem()
        mnuExportTimeline = New ToolStripMenuItem()
        mnuExportDesc = New ToolStripMenuItem()
        ToolStripSeparator31 = New ToolStripSeparator()
        EditCustomExportersToolStripMenuItem = New ToolStripMenuItem()
        ExportSelectedScenesToolStripMenuItem = New ToolStripMenuItem()
        mnuExportData = New ToolStripMenuItem()
        tsmExportChar = New ToolStripMenuItem()
        tsmExportLocations = New ToolStripMenuItem()
        tsmExportItems = New ToolStripMenuItem()
        ToolStripSeparator32 = New ToolStripSeparator()
        ProjectNotesToolStripMenuItem = New ToolStripMenuItem()
        pbarm = New ToolStripSeparator()
        mnuCloseProject = New ToolStripMenuItem()
        mnubar33 = New ToolStripSeparator()
        tsmLoadPrevProject = New ToolStripMenuItem()
        DisableDragOperationsToolStripMenuItem = New ToolStripMenuItem()
        mnuSettings = New ToolStripMenuItem()
        ToolStripSeparator7 = New ToolStripSeparator()
        mnuConfirmExit = New ToolStripMenuItem()
        mnuPrint = New ToolStripMenuItem()
        mnuPrintWorkSched = New ToolStripMenuItem()
        mnuPrintOnStatus0 = New ToolStripMenuItem()
        mnuPrintOnStatus1 = New ToolStripMenuItem()
        mnuPrintOnStatus2 = New ToolStripMenuItem()
        mnuPrintOnStatus3 = New ToolStripMenuItem()
        mnuPrintOnStatus4 = New ToolStripMenuItem()
        SynopsisToolStripMenuItem = New ToolStripMenuItem()
        mnuPrintSummary = New ToolStripMenuItem()
        mnuPrintSynopsis = New ToolStripMenuItem()
        mnuPrintFullSynopsis = New ToolStripMenuItem()
        mnuSelectedHighlights = New ToolStripMenuItem()
        ToolStripSeparator15 = New ToolStripSeparator()
        mnuDailyWritingTargetToolStripMenuItem = New ToolStripMenuItem()
        OneDayWritingWorksheetToolStripMenuItem = New ToolStripMenuItem()
        SetReportWidthToolStripMenuItem = New ToolStripMenuItem()
        mnuSearch = New ToolStripMenuItem()
        ToolStripItemFind = New ToolStripMenuItem()
        ToolStripItemFindNext = New ToolStripMenuItem()
        ToolStripItemFindPrev = New ToolStripMenuItem()
        mnubar3 = New ToolStripSeparator()
        mnuGlobalReplace = New ToolStripMenuItem()
        pbarxz = New ToolStripSeparator()
        NextSceneWithOddNumberOfDoubleQuotesToolStripMenuItem = New ToolStripMenuItem()
        mnuNull = New ToolStripMenuItem()
        mnuPredefined = New ToolStripMenuItem()
        mnuFindAs = New ToolStripMenuItem()
        mnuFindLy = New ToolStripMenuItem()
        mnuFindIng = New ToolStripMenuItem()
        mnuFindThen = New ToolStripMenuItem()
        mnuFindTurned = New ToolStripMenuItem()
        mnuFindGlanced = New ToolStripMenuItem()
        mnuFindMuttered = New ToolStripMenuItem()
        mnuFindSuddenly = New ToolStripMenuItem()
        mnuFindLooked = New ToolStripMenuItem()
        ToolStripSeparator28 = New ToolStripSeparator()
        DuplicateWordsToolStripMenuItem = New ToolStripMenuItem()
        mnuUD = New ToolStripMenuItem()
        _mnuUDW_0 = New ToolStripMenuItem()
        UseF3ToFindNext = New ToolStripMenuItem()
        UseF5ToSwapForReplacementToolStripMenuItem = New ToolStripMenuItem()
        mnuChapters = New ToolStripMenuItem()
        mnuChapterNew = New ToolStripMenuItem()
        AddChapterAfterSelectedToolStripMenuItem = New ToolStripMenuItem()
        mnuChapterMultiNew = New ToolStripMenuItem()
        mnuEditChapter = New ToolStripMenuItem()
        pbardash = New ToolStripSeparator()
        mnuRenumber = New ToolStripMenuItem()
        ToolStripSeparator8 = New ToolStripSeparator()
        CombineSelectedChaptersToolStripMenuItem = New ToolStripMenuItem()
        mnuRemoveChapter = New ToolStripMenuItem()
        ToolStripSeparator27 = New ToolStripSeparator()
        tsmChapterReportsToolStripMenuItem = New ToolStripMenuItem()
        mnuPrintSelectedChapters = New ToolStripMenuItem()
        mnuPrintChapterNotes = New ToolStripMenuItem()
        tsmExportSingleChapter = New ToolStripMenuItem()
        ExportForProofingMenuItem = New ToolStripMenuItem()
        ImportProofedChaptersMenuItem = New ToolStripMenuItem()
        ToolStripSeparator33 = New ToolStripSeparator()
        HelpToolStripMenuItem = New ToolStripMenuItem()
        mnuScene = New ToolStripMenuItem()
        mnuAddScene = New ToolStripMenuItem()
        mnuAddMultiScenes = New ToolStripMenuItem()
        mnuEditScene = New ToolStripMenuItem()
        pbarsc1 = New ToolStripSeparator()
        ShowAllSpellingMistakesToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator3 = New ToolStripSeparator()
        mnuSetAllSceneFont = New ToolStripMenuItem()
        RemoveFormattingFromAllScenesToolStripMenuItem = New ToolStripMenuItem()
        RemoveBlankLinesToolStripMenuItem = New ToolStripMenuItem()
        RenumberScenesToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator9 = New ToolStripSeparator()
        CombineSelectedScenesToolStripMenuItem = New ToolStripMenuItem()
        mnuRemoveScene = New ToolStripMenuItem()
        DeleteDuplicateScenesToolStripMenuItem = New ToolStripMenuItem()
        DeleteOrphanScenesToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator23 = New ToolStripSeparator()
        tsmSceneReportsToolStripMenuItem = New ToolStripMenuItem()
        mnuPrintScene = New ToolStripMenuItem()
        mnuPrintSceneNotes = New ToolStripMenuItem()
        mnuPrintSceneCards = New ToolStripMenuItem()
        PrintsScenesPerTagToolStripMenuItem = New ToolStripMenuItem()
        PrintSceneListToolStripMenuItem = New ToolStripMenuItem()
        PrintSceneListWithTagsToolStripMenuItem = New ToolStripMenuItem()
        mnuCopyFirstLineToSceneTitle = New ToolStripMenuItem()
        mnuToSelectedScenesTitle = New ToolStripMenuItem()
        mnuToSelectedChaptersTitle = New ToolStripMenuItem()
        mnuToAllScenesTitle = New ToolStripMenuItem()
        mnuCopyFirstLineToDesc = New ToolStripMenuItem()
        mnuToSelectedScenesDesc = New ToolStripMenuItem()
        mnuToSelectedChaptersDesc = New ToolStripMenuItem()
        mnuToAllScenesDesc = New ToolStripMenuItem()
        mnuChar = New ToolStripMenuItem()
        AddNewCharToolStripMenuItem = New ToolStripMenuItem()
        mnuEditChar = New ToolStripMenuItem()
        mnuAddCharToScene = New ToolStripMenuItem()
        AutomaticallyAddCharactersToScenesToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator14 = New ToolStripSeparator()
        mnuScenesPerCharacter = New ToolStripMenuItem()
        ShowCharacterAppearancesToolStripMenuItem = New ToolStripMenuItem()
        mnuWordsPerCharacter = New ToolStripMenuItem()
        ToolStripSeparator21 = New ToolStripSeparator()
        tsmCharReportsToolStripMenuItem = New ToolStripMenuItem()
        mnuPrintChar = New ToolStripMenuItem()
        PrintScenesPerCharacterToolStripMenuItem = New ToolStripMenuItem()
        PrintCharactersPerTagToolStripMenuItem = New ToolStripMenuItem()
        mnuLocations = New ToolStripMenuItem()
        AddNewLocToolStripMenuItem = New ToolStripMenuItem()
        mnuAddLocation = New ToolStripMenuItem()
        mnuAddLocToCurrentScene = New ToolStripMenuItem()
        AutomaticallyAddLocationsToScenesToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator19 = New ToolStripSeparator()
        tsmLocReportsToolStripMenuItem = New ToolStripMenuItem()
        mnuPrintLocationList = New ToolStripMenuItem()
        PrintScenesPerLocationToolStripMenuItem = New ToolStripMenuItem()
        PrintLocationsPerTagToolStripMenuItem = New ToolStripMenuItem()
        mnuItems = New ToolStripMenuItem()
        AddNewItemToolStripMenuItem = New ToolStripMenuItem()
        mnuAddItem = New ToolStripMenuItem()
        mnuAddItemToCurrentScene = New ToolStripMenuItem()
        AutomaticallyAddItemsToScenesToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator20 = New ToolStripSeparator()
        tsmItemReportsToolStripMenuItem = New ToolStripMenuItem()
        mnuPrintItemList = New ToolStripMenuItem()
        PrintScenesPerItemToolStripMenuItem = New ToolStripMenuItem()
        PrintItemsPerTagToolStripMenuItem = New ToolStripMenuItem()
        mnuTools = New ToolStripMenuItem()
        mnuStoryboard = New ToolStripMenuItem()
        mnuSceneList = New ToolStripMenuItem()
        mnuSceneGrid = New ToolStripMenuItem()
        mnuChart = New ToolStripMenuItem()
        mnuWordUsageCount = New ToolStripMenuItem()
        ForceWordcountToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator36 = New ToolStripSeparator()
        GlobalVariablesToolStripMenuItem = New ToolStripMenuItem()
        ProjectVariablesToolStripMenuItem = New ToolStripMenuItem()
        Pbarnone = New ToolStripSeparator()
        mnuWordTarget = New ToolStripMenuItem()
        tsmDailyLog = New ToolStripMenuItem()
        sep1 = New ToolStripSeparator()
        mnuBackupMenu = New ToolStripMenuItem()
        mnuBackupProject = New ToolStripMenuItem()
        ConfigureAlternativeBackupFolderToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator38 = New ToolStripSeparator()
        mnuSetupAutobackup = New ToolStripMenuItem()
        mnuAutobackups = New ToolStripMenuItem()
        ToolStripSeparator13 = New ToolStripSeparator()
        DailyBackupToolStripMenuItem = New ToolStripMenuItem()
        RestoreAutobackupToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator10 = New ToolStripSeparator()
        ConfigureFTPSitesToolStripMenuItem = New ToolStripMenuItem()
        BackupToFTPToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator37 = New ToolStripSeparator()
        ConfigureSMTPServerToolStripMenuItem = New ToolStripMenuItem()
        ConfigureRecipientEmailToolStripMenuItem = New ToolStripMenuItem()
        BackupToEmailToolStripMenuItem = New ToolStripMenuItem()
        mnuDebugMenu = New ToolStripMenuItem()
        mnuCreateDebug = New ToolStripMenuItem()
        mnuViewLog = New ToolStripMenuItem()
        EnableExtraLoggingToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator44 = New ToolStripSeparator()
        CheckForBETAVersionToolStripMenuItem = New ToolStripMenuItem()
        OpenSettingsFolderToolStripMenuItem = New ToolStripMenuItem()
        ExportContentRTFToolStripMenuItem = New ToolStripMenuItem()
        mnuUIFont = New ToolStripMenuItem()
        mnuUIFontSize = New ToolStripMenuItem()
        toolsbar = New ToolStripSeparator()
        EditCustomDictionaryToolStripMenuItem = New ToolStripMenuItem()
        sepCollab = New ToolStripSeparator()
        tsmyWriterSettings = New ToolStripMenuItem()
        ThemeToolStripMenuItem = New ToolStripMenuItem()
        mnuCheckVersion = New ToolStripMenuItem()
        mnuLocalise = New ToolStripMenuItem()
        mnuChooseLang = New ToolStripMenuItem()
        ToolStripSeparator17 = New ToolStripSeparator()
        CreateTemplatetxtFileToolStripMenuItem = New ToolStripMenuItem()
        RewriteAllLanguageFilesToolStripMenuItem = New ToolStripMenuItem()
        mnuHelp = New ToolStripMenuItem()
        mnuAbout = New ToolStripMenuItem()
        RegisterToolStripMenuItem = New ToolStripMenuItem()
        ViewYWriter7SampleProjectZIPFileToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator35 = New ToolStripSeparator()
        KeyboardShortcutsToolStripMenuItem = New ToolStripMenuItem()
        QuickstartGuidePDFToolStripMenuItem = New ToolStripMenuItem()
        CommandlineOptionsToolStripMenuItem = New ToolStripMenuItem()
        mnuManual = New ToolStripMenuItem()
        ManualGermanHTMLToolStripMenuItem = New ToolStripMenuItem()
        pbarhelp = New ToolStripSeparator()
        ExternalLinksToolStripMenuItem = New ToolStripMenuItem()
        mnuYWWebPage = New ToolStripMenuItem()
        LikeYWriterOnFacebookToolStripMenuItem = New ToolStripMenuItem()
        PrinomexLordeliaOnTwitterToolStripMenuItem = New ToolStripMenuItem()
        YWriterWikiToolStripMenuItem = New ToolStripMenuItem()
        mnuGoogleGroup = New ToolStripMenuItem()
        ToolStripSepLinks = New ToolStripSeparator()
        mnuWritingArticles = New ToolStripMenuItem()
        RecommendedBooksOnWritingToolStripMenuItem = New ToolStripMenuItem()
        PrinomexLordeliaHowToWriteANovelToolStripMenuItem = New ToolStripMenuItem()
        AndroidIOSKindleVersionOutNowToolStripMenuItem = New ToolStripMenuItem()
        cmdEditProjectNote = New Button()
        cmdNewProjectNote = New Button()
        txtSceneTitle = New TextBox()
        TimerUpdate = New Timer(components)
        TabControlMain = New TabControl()
        TabChapterScenes = New TabPage()
        SJLScenes = New LibLorbetoControls.CustomControls.SJList()
        Panel2 = New Panel()
        Splitter2 = New Splitter()
        tabProjectNotes = New TabPage()
        SJLProjectNotes = New LibLorbetoControls.CustomControls.SJList()
        TableLayoutNoteBar = New TableLayoutPanel()
        lblNoteTitle = New Label()
        Splitter3 = New Splitter()
        TabProjectChar = New TabPage()
        SJLProjectChars = New LibLorbetoControls.CustomControls.SJList()
        ctxListProjectChar = New ContextMenuStrip(components)
        AddNewCharToProject = New ToolStripMenuItem()
        ctxCopyProjectChar = New ToolStripMenuItem()
        ctxPasteProjectChar = New ToolStripMenuItem()
        Splitter4 = New Splitter()
        txtCharDesc = New TextBox()
        TabProjectLoc = New TabPage()
        SJLProjectLoc = New LibLorbetoControls.CustomControls.SJList()
        ctxListProjectLoc = New ContextMenuStrip(components)
        AddNewLocationToProject = New ToolStripMenuItem()
        ctxCopyProjectLoc = New ToolStripMenuItem()
        ctxPasteProjectLoc = New ToolStripMenuItem()
        Splitter5 = New Splitter()
        txtLocDesc = New TextBox()
        TabProjectItem = New TabPage()
        SJLProjectItems = New LibLorbetoControls.CustomControls.SJList()
        ctxListProjectItem = New ContextMenuStrip(components)
        AddNewItemToProject = New ToolStripMenuItem()
        ctxCopyProjectItems = New ToolStripMenuItem()
        ctxPasteProjectItems = New ToolStripMenuItem()
        Splitter6 = New Splitter()
        txtItemDesc = New TextBox()
        Panel1 = New Panel()
        SplitContainer1 = New SplitContainer()
        Panel3 = New Panel()
        SJLChapters = New LibLorbetoControls.CustomControls.SJList()
        Splitter1 = New Splitter()
        StatusStrip1 = New StatusStrip()
        tssVersion = New ToolStripStatusLabel()
        tssWordcount = New ToolStripStatusLabel()
        tssBackupButton = New ToolStripSplitButton()
        tssPrintProgress = New ToolStripStatusLabel()
        tssStatus = New ToolStripStatusLabel()
        tssProgress = New ToolStripProgressBar()
        tssUpdateCount = New ToolStripStatusLabel()
        tsbEnableRefresh = New ToolStripSplitButton()
        TimerHandleQ = New Timer(components)
        TimerSceneTabUpdater = New Timer(components)
        ctxScenes.SuspendLayout()
        ctxChapters.SuspendLayout()
        ctxNotes.SuspendLayout()
        TabControlScene.SuspendLayout()
        tabSceneContent.SuspendLayout()
        tabSceneDescription.SuspendLayout()
        tabSceneCharacters.SuspendLayout()
        TableLayoutPanel4.SuspendLayout()
        tabSceneLocations.SuspendLayout()
        TableLayoutPanel2.SuspendLayout()
        ctxSJLRC.SuspendLayout()
        tabSceneItems.SuspendLayout()
        TableLayoutPanel1.SuspendLayout()
        tabSceneNotes.SuspendLayout()
        tabSceneGoals.SuspendLayout()
        TableLayoutGoals.SuspendLayout()
        ctxAllListsRCOLD.SuspendLayout()
        ctxListsRCOLD.SuspendLayout()
        MainMenu1.SuspendLayout()
        TabControlMain.SuspendLayout()
        TabChapterScenes.SuspendLayout()
        Panel2.SuspendLayout()
        tabProjectNotes.SuspendLayout()
        TableLayoutNoteBar.SuspendLayout()
        TabProjectChar.SuspendLayout()
        ctxListProjectChar.SuspendLayout()
        TabProjectLoc.SuspendLayout()
        ctxListProjectLoc.SuspendLayout()
        TabProjectItem.SuspendLayout()
        ctxListProjectItem.SuspendLayout()
        CType(SplitContainer1, ComponentModel.ISupportInitialize).BeginInit()
        SplitContainer1.Panel1.SuspendLayout()
        SplitContainer1.Panel2.SuspendLayout()
        SplitContainer1.SuspendLayout()
        Panel3.SuspendLayout()
        StatusStrip1.SuspendLayout()
        SuspendLayout()
        '
        'txtChapterDesc
        '
        txtChapterDesc.BackColor = SystemColors.Control
        txtChapterDesc.Cursor = Cursors.Arrow
        txtChapterDesc.Dock = DockStyle.Fill
        txtChapterDesc.ForeColor = SystemColors.WindowText
        txtChapterDesc.Location = New Point(2, 1)
        txtChapterDesc.Margin = New Padding(2, 1, 2, 1)
        txtChapterDesc.MaxLength = 0
        txtChapterDesc.Name = "txtChapterDesc"
        txtChapterDesc.ReadOnly = True
        txtChapterDesc.ScrollBars = RichTextBoxScrollBars.Vertical
        txtChapterDesc.Size = New Size(249, 169)
        txtChapterDesc.TabIndex = 39
        txtChapterDesc.Text = ""
        ToolTip1.SetToolTip(txtChapterDesc, "Chapter Description (Double click to add notes here)")
        '
        'txtDesc
        '
        txtDesc.AcceptsTab = True
        txtDesc.BackColor = SystemColors.Window
        txtDesc.Cursor = Cursors.IBeam
        txtDesc.Dock = DockStyle.Fill
        txtDesc.ForeColor = SystemColors.WindowText
        txtDesc.Location = New Point(2, 1)
        txtDesc.Margin = New Padding(2, 1, 2, 1)
        txtDesc.MaxLength = 0
        txtDesc.Name = "txtDesc"
        txtDesc.Size = New Size(779, 148)
        txtDesc.TabIndex = 4
        txtDesc.Text = ""
        ToolTip1.SetToolTip(txtDesc, "Scene description.")
        txtBody.BackColor = SystemColors.Control
        txtBody.Cursor = Cursors.Arrow
        txtBody.Dock = DockStyle.Fill
        txtBody.Location = New Point(2, 1)
        txtBody.Margin = New Padding(2, 1, 2, 1)
        txtBody.Name = "txtBody"
        txtBody.ReadOnly = True
        txtBody.ScrollBars = RichTextBoxScrollBars.Vertical
        txtBody.Size = New Size(779, 148)
        txtBody.TabIndex = 33
        txtBody.Text = ""
        ToolTip1.SetToolTip(txtBody, "Scene content (This panel is readonly. Double-click to edit)")
        '
        'lblGoal
        '
        lblGoal.AutoSize = True
        lblGoal.BackColor = Color.FromArgb(CByte(0), CByte(192), CByte(0))
        lblGoal.Cursor = Cursors.Default
        lblGoal.Dock = DockStyle.Fill
        lblGoal.ForeColor = SystemColors.HighlightText
        lblGoal.Location = New Point(2, 1)
        lblGoal.Margin = New Padding(2, 1, 2, 1)
        lblGoal.Name = "lblGoal"
        lblGoal.RightToLeft = RightToLeft.No
        lblGoal.Size = New Size(184, 29)
        lblGoal.TabIndex = 26
        lblGoal.Text = "Goal"
        lblGoal.TextAlign = ContentAlignment.MiddleRight
        ToolTip1.SetToolTip(lblGoal, "Goal")
        '
        'lblConflict
        '
        lblConflict.AutoSize = True
        lblConflict.BackColor = Color.FromArgb(CByte(192), CByte(192), CByte(0))
        lblConflict.Cursor = Cursors.Default
        lblConflict.Dock = DockStyle.Fill
        lblConflict.ForeColor = SystemColors.HighlightText
        lblConflict.Location = New Point(2, 32)
        lblConflict.Margin = New Padding(2, 1, 2, 1)
        lblConflict.Name = "lblConflict"
        lblConflict.RightToLeft = RightToLeft.No
        lblConflict.Size = New Size(184, 29)
        lblConflict.TabIndex = 25
        lblConflict.Text = "Conflict"
        lblConflict.TextAlign = ContentAlignment.MiddleRight
        ToolTip1.SetToolTip(lblConflict, "Conflict")
        '
        'lblOutcome
        '
        lblOutcome.AutoSize = True
        lblOutcome.BackColor = Color.FromArgb(CByte(192), CByte(0), CByte(0))
        lblOutcome.Cursor = Cursors.Default
        lblOutcome.Dock = DockStyle.Fill
        lblOutcome.ForeColor = SystemColors.HighlightText
        lblOutcome.Location = New Point(2, 63)
        lblOutcome.Margin = New Padding(2, 1, 2, 1)
        lblOutcome.Name = "lblOutcome"
        lblOutcome.RightToLeft = RightToLeft.No
        lblOutcome.Size = New Size(184, 31)
        lblOutcome.TabIndex = 24
        lblOutcome.Text = "Outcome"
        lblOutcome.TextAlign = ContentAlignment.MiddleRight
        ToolTip1.SetToolTip(lblOutcome, "Outcome")
        '
        'txtSceneNotes
        '
        txtSceneNotes.AcceptsTab = True
        txtSceneNotes.BackColor = SystemColors.Window
        txtSceneNotes.Cursor = Cursors.IBeam
        txtSceneNotes.Dock = DockStyle.Fill
        txtSceneNotes.ForeColor = SystemColors.WindowText
        txtSceneNotes.Location = New Point(2, 1)
        txtSceneNotes.Margin = New Padding(2, 1, 2, 1)
        txtSceneNotes.MaxLength = 0
        txtSceneNotes.Name = "txtSceneNotes"
        txtSceneNotes.Size = New Size(779, 148)
        txtSceneNotes.TabIndex = 19
        txtSceneNotes.Text = ""
        ToolTip1.SetToolTip(txtSceneNotes, "Scene description.")
        '
        'txtOutcome
        '
        txtOutcome.AcceptsReturn = True
        txtOutcome.AccessibleName = "Outcome"
        txtOutcome.BackColor = SystemColors.Window
        txtOutcome.Cursor = Cursors.IBeam
        txtOutcome.Dock = DockStyle.Fill
        txtOutcome.ForeColor = SystemColors.WindowText
        txtOutcome.Location = New Point(188, 64)
        txtOutcome.Margin = New Padding(0, 2, 0, 0)
        txtOutcome.MaxLength = 0
        txtOutcome.Name = "txtOutcome"
        txtOutcome.RightToLeft = RightToLeft.No
        txtOutcome.Size = New Size(591, 27)
        txtOutcome.TabIndex = 23
        ToolTip1.SetToolTip(txtOutcome, "Outcome")
        '
        'txtConflict
        '
        txtConflict.AcceptsReturn = True
        txtConflict.AccessibleName = "Conflict"
        txtConflict.BackColor = SystemColors.Window
        txtConflict.Cursor = Cursors.IBeam
        txtConflict.Dock = DockStyle.Fill
        txtConflict.ForeColor = SystemColors.WindowText
        txtConflict.Location = New Point(188, 33)
        txtConflict.Margin = New Padding(0, 2, 0, 0)
        txtConflict.MaxLength = 0
        txtConflict.Name = "txtConflict"
        txtConflict.RightToLeft = RightToLeft.No
        txtConflict.Size = New Size(591, 27)
        txtConflict.TabIndex = 22
        ToolTip1.SetToolTip(txtConflict, "Conflict")
        '
        'txtGoal
        '
        txtGoal.AcceptsReturn = True
        txtGoal.AccessibleName = "Goal"
        txtGoal.BackColor = SystemColors.Window
        txtGoal.Cursor = Cursors.IBeam
        txtGoal.Dock = DockStyle.Fill
        txtGoal.ForeColor = SystemColors.WindowText
        txtGoal.Location = New Point(188, 2)
        txtGoal.Margin = New Padding(0, 2, 0, 0)
        txtGoal.MaxLength = 0
        txtGoal.Name = "txtGoal"
        txtGoal.RightToLeft = RightToLeft.No
        txtGoal.Size = New Size(591, 27)
        txtGoal.TabIndex = 21
        ToolTip1.SetToolTip(txtGoal, "Goal")
        '
        'txtNoteEditor
        '
        txtNoteEditor.Dock = DockStyle.Bottom
        txtNoteEditor.Location = New Point(2, 437)
        txtNoteEditor.Margin = New Padding(2, 1, 2, 1)
        txtNoteEditor.Name = "txtNoteEditor"
        txtNoteEditor.ReadOnly = True
        txtNoteEditor.ScrollBars = RichTextBoxScrollBars.Vertical
        txtNoteEditor.Size = New Size(787, 72)
        txtNoteEditor.TabIndex = 43
        txtNoteEditor.Text = ""
        ToolTip1.SetToolTip(txtNoteEditor, "If you add web URLs to the note, they'll be clickable.")
        '
        'ctxScenes
        '
        ctxScenes.ImageScalingSize = New Size(20, 20)
        ctxScenes.Items.AddRange(New ToolStripItem() {ctxAddNewScene, ctxEditSelected, tsmRemoveBlankLines, ToolStripSeparator34, ctxCutScenes, ctxPasteScenes, DuplicateThisSceneToolStripMenuItem, ToolStripSeparator39, OpenRTFWithDefaultEditorToolStripMenuItem, FinishedWithExternalEditorToolStripMenuItem, OpenContainingFolderToolStripMenuItem, ToolStripSeparator1, SceneTypeToolStripMenuItem, ctxSetStatus, ToolStripSeparator2, ctxRemoveSelected, ToolStripSeparator43, mnuConvYW2Scn, tsbCreateScenesAndChaptersFromScene, ToolStripSeparator12, ctxScenesToClipboard, ctxPasteScenesFromClipboard})
        ctxScenes.Name = "ctxScenes"
        ctxScenes.Size = New Size(382, 424)
        '
        'ctxAddNewScene
        '
        ctxAddNewScene.Name = "ctxAddNewScene"
        ctxAddNewScene.Size = New Size(381, 24)
        ctxAddNewScene.Text = "Add scene"
        '
        'ctxEditSelected
        '
        ctxEditSelected.Name = "ctxEditSelected"
        ctxEditSelected.Size = New Size(381, 24)
        ctxEditSelected.Text = "Edit selected scene"
        '
        'tsmRemoveBlankLines
        '
        tsmRemoveBlankLines.Name = "tsmRemoveBlankLines"
        tsmRemoveBlankLines.Size = New Size(381, 24)
        tsmRemoveBlankLines.Text = "Remove blank lines"
        '
        'ToolStripSeparator34
        '
        ToolStripSeparator34.Name = "ToolStripSeparator34"
        ToolStripSeparator34.Size = New Size(378, 6)
        '
        'ctxCutScenes
        '
        ctxCutScenes.Name = "ctxCutScenes"
        ctxCutScenes.Size = New Size(381, 24)
        ctxCutScenes.Text = "Cut selected scenes (Ctrl+X)"
        ctxCutScenes.ToolTipText = "Scenes will not be removed until pasted elsewhere in the same project"
        '
        'ctxPasteScenes
        '
        ctxPasteScenes.Name = "ctxPasteScenes"
        ctxPasteScenes.Size = New Size(381, 24)
        ctxPasteScenes.Text = "Paste selected scenes (Ctrl+V)"
        ctxPasteScenes.ToolTipText = "Scenes can be pasted into the scene or chapter lists"
        '
        'DuplicateThisSceneToolStripMenuItem
        '
        DuplicateThisSceneToolStripMenuItem.Name = "DuplicateThisSceneToolStripMenuItem"
        DuplicateThisSceneToolStripMenuItem.Size = New Size(381, 24)
        DuplicateThisSceneToolStripMenuItem.Text = "Clone selected scene(s)"
        DuplicateThisSceneToolStripMenuItem.ToolTipText = "Duplicates the scenes with new ID codes."
        '
        'ToolStripSeparator39
        '
        ToolStripSeparator39.Name = "ToolStripSeparator39"
        ToolStripSeparator39.Size = New Size(378, 6)
        '
        'OpenRTFWithDefaultEditorToolStripMenuItem
        '
        OpenRTFWithDefaultEditorToolStripMenuItem.Name = "OpenRTFWithDefaultEditorToolStripMenuItem"
        OpenRTFWithDefaultEditorToolStripMenuItem.Size = New Size(381, 24)
        OpenRTFWithDefaultEditorToolStripMenuItem.Text = "Open content with default RTF editor"
        '
        'FinishedWithExternalEditorToolStripMenuItem
        '
        FinishedWithExternalEditorToolStripMenuItem.Name = "FinishedWithExternalEditorToolStripMenuItem"
        FinishedWithExternalEditorToolStripMenuItem.Size = New Size(381, 24)
        FinishedWithExternalEditorToolStripMenuItem.Text = "Finished with external editor"
        '
        'OpenContainingFolderToolStripMenuItem
        '
        OpenContainingFolderToolStripMenuItem.Name = "OpenContainingFolderToolStripMenuItem"
        OpenContainingFolderToolStripMenuItem.Size = New Size(381, 24)
        OpenContainingFolderToolStripMenuItem.Text = "Open containing folder"
        '
        'ToolStripSeparator1
        '
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New Size(378, 6)
        '
        'SceneTypeToolStripMenuItem
        '
        SceneTypeToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {ctxSetSceneTypeNormal, ctxSetSceneTypeNotes, ctxSetSceneTypeTodo, ctxSetSceneTypeUnused})
        SceneTypeToolStripMenuItem.Name = "SceneTypeToolStripMenuItem"
        SceneTypeToolStripMenuItem.Size = New Size(381, 24)
        SceneTypeToolStripMenuItem.Text = "Scene Type"
        '
        'ctxSetSceneTypeNormal
        '
        ctxSetSceneTypeNormal.Name = "ctxSetSceneTypeNormal"
        ctxSetSceneTypeNormal.Size = New Size(138, 24)
        ctxSetSceneTypeNormal.Text = "Normal"
        '
        'ctxSetSceneTypeNotes
        '
        ctxSetSceneTypeNotes.Name = "ctxSetSceneTypeNotes"
        ctxSetSceneTypeNotes.Size = New Size(138, 24)
        ctxSetSceneTypeNotes.Text = "Notes"
        '
        'ctxSetSceneTypeTodo
        '
        ctxSetSceneTypeTodo.Name = "ctxSetSceneTypeTodo"
        ctxSetSceneTypeTodo.Size = New Size(138, 24)
        ctxSetSceneTypeTodo.Text = "Todo List"
        '
        'ctxSetSceneTypeUnused
        '
        ctxSetSceneTypeUnused.Name = "ctxSetSceneTypeUnused"
        ctxSetSceneTypeUnused.Size = New Size(138, 24)
        ctxSetSceneTypeUnused.Text = "Unused"
        '
        'ctxSetStatus
        '
        ctxSetStatus.Name = "ctxSetStatus"
        ctxSetStatus.Size = New Size(381, 24)
        ctxSetStatus.Text = "Set Status"
        '
        'ToolStripSeparator2
        '
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(378, 6)
        '
        'ctxRemoveSelected
        '
        ctxRemoveSelected.Name = "ctxRemoveSelected"
        ctxRemoveSelected.Size = New Size(381, 24)
        ctxRemoveSelected.Text = "Delete selected scene(s)"
        '
        'ToolStripSeparator43
        '
        ToolStripSeparator43.Name = "ToolStripSeparator43"
        ToolStripSeparator43.Size = New Size(378, 6)
        '
        'mnuConvYW2Scn
        '
        mnuConvYW2Scn.Name = "mnuConvYW2Scn"
        mnuConvYW2Scn.Size = New Size(381, 24)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
