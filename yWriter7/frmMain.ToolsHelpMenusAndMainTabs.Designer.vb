Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        '
        'mnuAddItem
        '
        Me.mnuAddItem.Size = New System.Drawing.Size(305, 24)
        Me.mnuAddItem.Text = "View/Edit"
        '
        'mnuAddItemToCurrentScene
        '
        Me.mnuAddItemToCurrentScene.Name = "mnuAddItemToCurrentScene"
        Me.mnuAddItemToCurrentScene.Size = New System.Drawing.Size(305, 24)
        Me.mnuAddItemToCurrentScene.Text = "Add item to current scene"
        '
        'AutomaticallyAddItemsToScenesToolStripMenuItem
        '
        Me.AutomaticallyAddItemsToScenesToolStripMenuItem.Name = "AutomaticallyAddItemsToScenesToolStripMenuItem"
        Me.AutomaticallyAddItemsToScenesToolStripMenuItem.Size = New System.Drawing.Size(305, 24)
        Me.AutomaticallyAddItemsToScenesToolStripMenuItem.Text = "Automatically add items to scenes"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(302, 6)
        '
        'tsmItemReportsToolStripMenuItem
        '
        Me.tsmItemReportsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrintItemList, Me.PrintScenesPerItemToolStripMenuItem, Me.PrintItemsPerTagToolStripMenuItem})
        Me.tsmItemReportsToolStripMenuItem.Name = "tsmItemReportsToolStripMenuItem"
        Me.tsmItemReportsToolStripMenuItem.Size = New System.Drawing.Size(305, 24)
        Me.tsmItemReportsToolStripMenuItem.Text = "Reports"
        '
        'mnuPrintItemList
        '
        Me.mnuPrintItemList.Name = "mnuPrintItemList"
        Me.mnuPrintItemList.Size = New System.Drawing.Size(217, 24)
        Me.mnuPrintItemList.Text = "Print Item List"
        '
        'PrintScenesPerItemToolStripMenuItem
        '
        Me.PrintScenesPerItemToolStripMenuItem.Name = "PrintScenesPerItemToolStripMenuItem"
        Me.PrintScenesPerItemToolStripMenuItem.Size = New System.Drawing.Size(217, 24)
        Me.PrintScenesPerItemToolStripMenuItem.Text = "Print Scenes per Item"
        '
        'PrintItemsPerTagToolStripMenuItem
        '
        Me.PrintItemsPerTagToolStripMenuItem.Name = "PrintItemsPerTagToolStripMenuItem"
        Me.PrintItemsPerTagToolStripMenuItem.Size = New System.Drawing.Size(217, 24)
        Me.PrintItemsPerTagToolStripMenuItem.Text = "Print Items per Tag"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStoryboard, Me.mnuSceneList, Me.mnuSceneGrid, Me.mnuChart, Me.mnuWordUsageCount, Me.ForceWordcountToolStripMenuItem, Me.ToolStripSeparator36, Me.GlobalVariablesToolStripMenuItem, Me.ProjectVariablesToolStripMenuItem, Me.Pbarnone, Me.mnuWordTarget, Me.tsmDailyLog, Me.sep1, Me.mnuBackupMenu, Me.mnuDebugMenu, Me.mnuUIFont, Me.mnuUIFontSize, Me.toolsbar, Me.EditCustomDictionaryToolStripMenuItem, Me.sepCollab, Me.tsmyWriterSettings, Me.ThemeToolStripMenuItem, Me.mnuCheckVersion})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(56, 24)
        Me.mnuTools.Text = "Tools"
        '
        'mnuStoryboard
        '
        Me.mnuStoryboard.Name = "mnuStoryboard"
        Me.mnuStoryboard.Size = New System.Drawing.Size(258, 24)
        Me.mnuStoryboard.Text = "Storyboard"
        '
        'mnuSceneList
        '
        Me.mnuSceneList.Name = "mnuSceneList"
        Me.mnuSceneList.Size = New System.Drawing.Size(258, 24)
        Me.mnuSceneList.Text = "Display scene list"
        '
        'mnuSceneGrid
        '
        Me.mnuSceneGrid.Name = "mnuSceneGrid"
        Me.mnuSceneGrid.Size = New System.Drawing.Size(258, 24)
        Me.mnuSceneGrid.Text = "Display scene grid"
        '
        'mnuChart
        '
        Me.mnuChart.Name = "mnuChart"
        Me.mnuChart.Size = New System.Drawing.Size(258, 24)
        Me.mnuChart.Text = "Scene Ratings Chart"
        '
        'mnuWordUsageCount
        '
        Me.mnuWordUsageCount.Name = "mnuWordUsageCount"
        Me.mnuWordUsageCount.Size = New System.Drawing.Size(258, 24)
        Me.mnuWordUsageCount.Text = "Show Word Usage Count"
        '
        'ForceWordcountToolStripMenuItem
        '
        Me.ForceWordcountToolStripMenuItem.Name = "ForceWordcountToolStripMenuItem"
        Me.ForceWordcountToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.ForceWordcountToolStripMenuItem.Text = "Force wordcount"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(255, 6)
        '
        'GlobalVariablesToolStripMenuItem
        '
        Me.GlobalVariablesToolStripMenuItem.Name = "GlobalVariablesToolStripMenuItem"
        Me.GlobalVariablesToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.GlobalVariablesToolStripMenuItem.Text = "Global variables"
        '
        'ProjectVariablesToolStripMenuItem
        '
        Me.ProjectVariablesToolStripMenuItem.Name = "ProjectVariablesToolStripMenuItem"
        Me.ProjectVariablesToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.ProjectVariablesToolStripMenuItem.Text = "Project Variables"
        '
        'Pbarnone
        '
        Me.Pbarnone.Name = "Pbarnone"
        Me.Pbarnone.Size = New System.Drawing.Size(255, 6)
        '
        'mnuWordTarget
        '
        Me.mnuWordTarget.Name = "mnuWordTarget"
        Me.mnuWordTarget.Size = New System.Drawing.Size(258, 24)
        Me.mnuWordTarget.Text = "Word Count Target"
        '
        'tsmDailyLog
        '
        Me.tsmDailyLog.Name = "tsmDailyLog"
        Me.tsmDailyLog.Size = New System.Drawing.Size(258, 24)
        Me.tsmDailyLog.Text = "Daily Progress Log"
        '
        'sep1
        '
        Me.sep1.Name = "sep1"
        Me.sep1.Size = New System.Drawing.Size(255, 6)
        '
        'mnuBackupMenu
        '
        Me.mnuBackupMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBackupProject, Me.ConfigureAlternativeBackupFolderToolStripMenuItem, Me.ToolStripSeparator38, Me.mnuSetupAutobackup, Me.mnuAutobackups, Me.ToolStripSeparator13, Me.DailyBackupToolStripMenuItem, Me.RestoreAutobackupToolStripMenuItem, Me.ToolStripSeparator10, Me.ConfigureFTPSitesToolStripMenuItem, Me.BackupToFTPToolStripMenuItem, Me.ToolStripSeparator37, Me.ConfigureSMTPServerToolStripMenuItem, Me.ConfigureRecipientEmailToolStripMenuItem, Me.BackupToEmailToolStripMenuItem})
        Me.mnuBackupMenu.Name = "mnuBackupMenu"
        Me.mnuBackupMenu.Size = New System.Drawing.Size(258, 24)
        Me.mnuBackupMenu.Text = "Backups"
        '
        'mnuBackupProject
        '
        Me.mnuBackupProject.Name = "mnuBackupProject"
        Me.mnuBackupProject.Size = New System.Drawing.Size(346, 24)
        Me.mnuBackupProject.Text = "Backup Entire Project"
        '
        'ConfigureAlternativeBackupFolderToolStripMenuItem
        '
        Me.ConfigureAlternativeBackupFolderToolStripMenuItem.Name = "ConfigureAlternativeBackupFolderToolStripMenuItem"
        Me.ConfigureAlternativeBackupFolderToolStripMenuItem.Size = New System.Drawing.Size(346, 24)
        Me.ConfigureAlternativeBackupFolderToolStripMenuItem.Text = "Configure alternative backup folder"
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(343, 6)
        '
        'mnuSetupAutobackup
        '
        Me.mnuSetupAutobackup.Name = "mnuSetupAutobackup"
        Me.mnuSetupAutobackup.Size = New System.Drawing.Size(346, 24)
        Me.mnuSetupAutobackup.Text = "Set scene editor Autobackup options"
        '
        'mnuAutobackups
        '
        Me.mnuAutobackups.Name = "mnuAutobackups"
        Me.mnuAutobackups.Size = New System.Drawing.Size(346, 24)
        Me.mnuAutobackups.Text = "View Autobackups"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(343, 6)
        '
        'DailyBackupToolStripMenuItem
        '
        Me.DailyBackupToolStripMenuItem.Checked = True
        Me.DailyBackupToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DailyBackupToolStripMenuItem.Name = "DailyBackupToolStripMenuItem"
        Me.DailyBackupToolStripMenuItem.Size = New System.Drawing.Size(346, 24)
        Me.DailyBackupToolStripMenuItem.Text = "Automatic daily backup of entire project"
        '
        'RestoreAutobackupToolStripMenuItem
        '
        Me.RestoreAutobackupToolStripMenuItem.Name = "RestoreAutobackupToolStripMenuItem"
        Me.RestoreAutobackupToolStripMenuItem.Size = New System.Drawing.Size(346, 24)
        Me.RestoreAutobackupToolStripMenuItem.Text = "Restore Autobackup"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(343, 6)
        '
        'ConfigureFTPSitesToolStripMenuItem
        '
        Me.ConfigureFTPSitesToolStripMenuItem.Name = "ConfigureFTPSitesToolStripMenuItem"
        Me.ConfigureFTPSitesToolStripMenuItem.Size = New System.Drawing.Size(346, 24)
        Me.ConfigureFTPSitesToolStripMenuItem.Text = "Configure FTP site(s)"
        '
        'BackupToFTPToolStripMenuItem
        '
        Me.BackupToFTPToolStripMenuItem.Name = "BackupToFTPToolStripMenuItem"
        Me.BackupToFTPToolStripMenuItem.Size = New System.Drawing.Size(346, 24)
        Me.BackupToFTPToolStripMenuItem.Text = "Backup to FTP"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(343, 6)
        '
        'ConfigureSMTPServerToolStripMenuItem
        '
        Me.ConfigureSMTPServerToolStripMenuItem.Enabled = False
        Me.ConfigureSMTPServerToolStripMenuItem.Name = "ConfigureSMTPServerToolStripMenuItem"
        Me.ConfigureSMTPServerToolStripMenuItem.Size = New System.Drawing.Size(346, 24)
        Me.ConfigureSMTPServerToolStripMenuItem.Text = "Configure SMTP server"
        '
        'ConfigureRecipientEmailToolStripMenuItem
        '
        Me.ConfigureRecipientEmailToolStripMenuItem.Enabled = False
        Me.ConfigureRecipientEmailToolStripMenuItem.Name = "ConfigureRecipientEmailToolStripMenuItem"
        Me.ConfigureRecipientEmailToolStripMenuItem.Size = New System.Drawing.Size(346, 24)
        Me.ConfigureRecipientEmailToolStripMenuItem.Text = "Configure Recipient Email"
        '
        'BackupToEmailToolStripMenuItem
        '
        Me.BackupToEmailToolStripMenuItem.Enabled = False
        Me.BackupToEmailToolStripMenuItem.Name = "BackupToEmailToolStripMenuItem"
        Me.BackupToEmailToolStripMenuItem.Size = New System.Drawing.Size(346, 24)
        Me.BackupToEmailToolStripMenuItem.Text = "Backup to Email"
        '
        'mnuDebugMenu
        '
        Me.mnuDebugMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCreateDebug, Me.mnuViewLog, Me.EnableExtraLoggingToolStripMenuItem, Me.ToolStripSeparator44, Me.CheckForBETAVersionToolStripMenuItem, Me.OpenSettingsFolderToolStripMenuItem, Me.ExportContentRTFToolStripMenuItem})
        Me.mnuDebugMenu.Name = "mnuDebugMenu"
        Me.mnuDebugMenu.Size = New System.Drawing.Size(258, 24)
        Me.mnuDebugMenu.Text = "Debug"
        '
        'mnuCreateDebug
        '
        Me.mnuCreateDebug.Name = "mnuCreateDebug"
        Me.mnuCreateDebug.Size = New System.Drawing.Size(229, 24)
        Me.mnuCreateDebug.Text = "Create Debug File"
        '
        'mnuViewLog
        '
        Me.mnuViewLog.Name = "mnuViewLog"
        Me.mnuViewLog.Size = New System.Drawing.Size(229, 24)
        Me.mnuViewLog.Text = "View Log"
        '
        'EnableExtraLoggingToolStripMenuItem
        '
        Me.EnableExtraLoggingToolStripMenuItem.CheckOnClick = True
        Me.EnableExtraLoggingToolStripMenuItem.Name = "EnableExtraLoggingToolStripMenuItem"
        Me.EnableExtraLoggingToolStripMenuItem.Size = New System.Drawing.Size(229, 24)
        Me.EnableExtraLoggingToolStripMenuItem.Text = "Enable extra logging"
        '
        'ToolStripSeparator44
        '
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(226, 6)
        '
        'CheckForBETAVersionToolStripMenuItem
        '
        Me.CheckForBETAVersionToolStripMenuItem.Name = "CheckForBETAVersionToolStripMenuItem"
        Me.CheckForBETAVersionToolStripMenuItem.Size = New System.Drawing.Size(229, 24)
        Me.CheckForBETAVersionToolStripMenuItem.Text = "Check for BETA version"
        '
        'OpenSettingsFolderToolStripMenuItem
        '
        Me.OpenSettingsFolderToolStripMenuItem.Name = "OpenSettingsFolderToolStripMenuItem"
        Me.OpenSettingsFolderToolStripMenuItem.Size = New System.Drawing.Size(229, 24)
        Me.OpenSettingsFolderToolStripMenuItem.Text = "Open settings folder"
        '
        'ExportContentRTFToolStripMenuItem
        '
        Me.ExportContentRTFToolStripMenuItem.Name = "ExportContentRTFToolStripMenuItem"
        Me.ExportContentRTFToolStripMenuItem.Size = New System.Drawing.Size(229, 24)
        Me.ExportContentRTFToolStripMenuItem.Text = "Export Content RTF"
        '
        'mnuUIFont
        '
        Me.mnuUIFont.Name = "mnuUIFont"
        Me.mnuUIFont.Size = New System.Drawing.Size(258, 24)
        Me.mnuUIFont.Text = "Select User Interface Font"
        Me.mnuUIFont.Visible = False
        '
        'mnuUIFontSize
        '
        Me.mnuUIFontSize.Name = "mnuUIFontSize"
        Me.mnuUIFontSize.Size = New System.Drawing.Size(258, 24)
        Me.mnuUIFontSize.Text = "Set User Interface Font Size"
        '
        'toolsbar
        '
        Me.toolsbar.Name = "toolsbar"
        Me.toolsbar.Size = New System.Drawing.Size(255, 6)
        '
        'EditCustomDictionaryToolStripMenuItem
        '
        Me.EditCustomDictionaryToolStripMenuItem.Name = "EditCustomDictionaryToolStripMenuItem"
        Me.EditCustomDictionaryToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.EditCustomDictionaryToolStripMenuItem.Text = "Edit Custom Dictionary"
        '
        'sepCollab
        '
        Me.sepCollab.Name = "sepCollab"
        Me.sepCollab.Size = New System.Drawing.Size(255, 6)
        '
        'tsmyWriterSettings
        '
        Me.tsmyWriterSettings.Name = "tsmyWriterSettings"
        Me.tsmyWriterSettings.Size = New System.Drawing.Size(258, 24)
        Me.tsmyWriterSettings.Text = "yWriter Settings"
        '
        'ThemeToolStripMenuItem
        '
        Me.ThemeToolStripMenuItem.Name = "ThemeToolStripMenuItem"
        Me.ThemeToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.ThemeToolStripMenuItem.Text = "Edit Colour Scheme"
        '
        'mnuCheckVersion
        '
        Me.mnuCheckVersion.Name = "mnuCheckVersion"
        Me.mnuCheckVersion.Size = New System.Drawing.Size(258, 24)
        Me.mnuCheckVersion.Text = "Check for new version"
        '
        'mnuLocalise
        '
        Me.mnuLocalise.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuChooseLang, Me.ToolStripSeparator17, Me.CreateTemplatetxtFileToolStripMenuItem, Me.RewriteAllLanguageFilesToolStripMenuItem})
        Me.mnuLocalise.Name = "mnuLocalise"
        Me.mnuLocalise.Size = New System.Drawing.Size(74, 24)
        Me.mnuLocalise.Text = "Localise"
        '
        'mnuChooseLang
        '
        Me.mnuChooseLang.Name = "mnuChooseLang"
        Me.mnuChooseLang.Size = New System.Drawing.Size(245, 24)
        Me.mnuChooseLang.Text = "Choose Language"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(242, 6)
        '
        'CreateTemplatetxtFileToolStripMenuItem
        '
        Me.CreateTemplatetxtFileToolStripMenuItem.Name = "CreateTemplatetxtFileToolStripMenuItem"
        Me.CreateTemplatetxtFileToolStripMenuItem.Size = New System.Drawing.Size(245, 24)
        Me.CreateTemplatetxtFileToolStripMenuItem.Text = "Create Template.txt file"
        Me.CreateTemplatetxtFileToolStripMenuItem.ToolTipText = "You must have write permission in the Programs folder"
        '
        'RewriteAllLanguageFilesToolStripMenuItem
        '
        Me.RewriteAllLanguageFilesToolStripMenuItem.Name = "RewriteAllLanguageFilesToolStripMenuItem"
        Me.RewriteAllLanguageFilesToolStripMenuItem.Size = New System.Drawing.Size(245, 24)
        Me.RewriteAllLanguageFilesToolStripMenuItem.Text = "Rewrite all language files"
        Me.RewriteAllLanguageFilesToolStripMenuItem.ToolTipText = "You must have write permission in the Programs folder"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbout, Me.RegisterToolStripMenuItem, Me.ViewYWriter7SampleProjectZIPFileToolStripMenuItem, Me.ToolStripSeparator35, Me.KeyboardShortcutsToolStripMenuItem, Me.QuickstartGuidePDFToolStripMenuItem, Me.CommandlineOptionsToolStripMenuItem, Me.mnuManual, Me.ManualGermanHTMLToolStripMenuItem, Me.pbarhelp, Me.ExternalLinksToolStripMenuItem, Me.PrinomexLordeliaHowToWriteANovelToolStripMenuItem, Me.AndroidIOSKindleVersionOutNowToolStripMenuItem})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(53, 24)
        Me.mnuHelp.Text = "Help"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(340, 24)
        Me.mnuAbout.Text = "About yWriter"
        '
        'RegisterToolStripMenuItem
        '
        Me.RegisterToolStripMenuItem.Name = "RegisterToolStripMenuItem"
        Me.RegisterToolStripMenuItem.Size = New System.Drawing.Size(340, 24)
        Me.RegisterToolStripMenuItem.Text = "Register yWriter"
        '
        'ViewYWriter7SampleProjectZIPFileToolStripMenuItem
        '
        Me.ViewYWriter7SampleProjectZIPFileToolStripMenuItem.Name = "ViewYWriter7SampleProjectZIPFileToolStripMenuItem"
        Me.ViewYWriter7SampleProjectZIPFileToolStripMenuItem.Size = New System.Drawing.Size(340, 24)
        Me.ViewYWriter7SampleProjectZIPFileToolStripMenuItem.Text = "View yWriter Sample Project (ZIP file)"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(337, 6)
        '
        'KeyboardShortcutsToolStripMenuItem
        '
        Me.KeyboardShortcutsToolStripMenuItem.Name = "KeyboardShortcutsToolStripMenuItem"
        Me.KeyboardShortcutsToolStripMenuItem.Size = New System.Drawing.Size(340, 24)
        Me.KeyboardShortcutsToolStripMenuItem.Text = "Keyboard Shortcuts"
        '
        'QuickstartGuidePDFToolStripMenuItem
        '
        Me.QuickstartGuidePDFToolStripMenuItem.Name = "QuickstartGuidePDFToolStripMenuItem"
        Me.QuickstartGuidePDFToolStripMenuItem.Size = New System.Drawing.Size(340, 24)
        Me.QuickstartGuidePDFToolStripMenuItem.Text = "Quickstart Guide"
        '
        'CommandlineOptionsToolStripMenuItem
        '
        Me.CommandlineOptionsToolStripMenuItem.Name = "CommandlineOptionsToolStripMenuItem"
        Me.CommandlineOptionsToolStripMenuItem.Size = New System.Drawing.Size(340, 24)
        Me.CommandlineOptionsToolStripMenuItem.Text = "Commandline options"
        '
        'mnuManual
        '
        Me.mnuManual.Name = "mnuManual"
        Me.mnuManual.Size = New System.Drawing.Size(340, 24)
        Me.mnuManual.Text = "Manual (HTML)"
        '
        'ManualGermanHTMLToolStripMenuItem
        '
        Me.ManualGermanHTMLToolStripMenuItem.Name = "ManualGermanHTMLToolStripMenuItem"
        Me.ManualGermanHTMLToolStripMenuItem.Size = New System.Drawing.Size(340, 24)
        Me.ManualGermanHTMLToolStripMenuItem.Text = "Manual (German, HTML)"
        '
        'pbarhelp
        '
        Me.pbarhelp.Name = "pbarhelp"
        Me.pbarhelp.Size = New System.Drawing.Size(337, 6)
        '
        'ExternalLinksToolStripMenuItem
        '
        Me.ExternalLinksToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuYWWebPage, Me.LikeYWriterOnFacebookToolStripMenuItem, Me.PrinomexLordeliaOnTwitterToolStripMenuItem, Me.YWriterWikiToolStripMenuItem, Me.mnuGoogleGroup, Me.ToolStripSepLinks, Me.mnuWritingArticles, Me.RecommendedBooksOnWritingToolStripMenuItem})
        Me.ExternalLinksToolStripMenuItem.Name = "ExternalLinksToolStripMenuItem"
        Me.ExternalLinksToolStripMenuItem.Size = New System.Drawing.Size(340, 24)
        Me.ExternalLinksToolStripMenuItem.Text = "External Links"
        '
        'mnuYWWebPage
        '
        Me.mnuYWWebPage.Image = CType(resources.GetObject("mnuYWWebPage.Image"), System.Drawing.Image)
        Me.mnuYWWebPage.Name = "mnuYWWebPage"
        Me.mnuYWWebPage.Size = New System.Drawing.Size(298, 26)
        Me.mnuYWWebPage.Text = "yWriter web page"
        '
        'LikeYWriterOnFacebookToolStripMenuItem
        '
        Me.LikeYWriterOnFacebookToolStripMenuItem.Image = CType(resources.GetObject("LikeYWriterOnFacebookToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LikeYWriterOnFacebookToolStripMenuItem.Name = "LikeYWriterOnFacebookToolStripMenuItem"
        Me.LikeYWriterOnFacebookToolStripMenuItem.Size = New System.Drawing.Size(298, 26)
        Me.LikeYWriterOnFacebookToolStripMenuItem.Text = "yWriter Facebook page"
        '
        'PrinomexLordeliaOnTwitterToolStripMenuItem
        '
        Me.PrinomexLordeliaOnTwitterToolStripMenuItem.Image = CType(resources.GetObject("PrinomexLordeliaOnTwitterToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrinomexLordeliaOnTwitterToolStripMenuItem.Name = "PrinomexLordeliaOnTwitterToolStripMenuItem"
        Me.PrinomexLordeliaOnTwitterToolStripMenuItem.Size = New System.Drawing.Size(298, 26)
        Me.PrinomexLordeliaOnTwitterToolStripMenuItem.Text = "Prinomex Lordelia on twitter"
        '
        'YWriterWikiToolStripMenuItem
        '
        Me.YWriterWikiToolStripMenuItem.Name = "YWriterWikiToolStripMenuItem"
        Me.YWriterWikiToolStripMenuItem.Size = New System.Drawing.Size(298, 26)
        Me.YWriterWikiToolStripMenuItem.Text = "yWriter Wiki"
        Me.YWriterWikiToolStripMenuItem.ToolTipText = "User-generated help and tips for yWriter"
        '
        'mnuGoogleGroup
        '
        Me.mnuGoogleGroup.Name = "mnuGoogleGroup"
        Me.mnuGoogleGroup.Size = New System.Drawing.Size(298, 26)
        Me.mnuGoogleGroup.Text = "yWriter discussion group"
        '
        'ToolStripSepLinks
        '
        Me.ToolStripSepLinks.Name = "ToolStripSepLinks"
        Me.ToolStripSepLinks.Size = New System.Drawing.Size(295, 6)
        '
        'mnuWritingArticles
        '
        Me.mnuWritingArticles.Name = "mnuWritingArticles"
        Me.mnuWritingArticles.Size = New System.Drawing.Size(298, 26)
        Me.mnuWritingArticles.Text = "My articles on writing"
        Me.mnuWritingArticles.ToolTipText = "Articles by Prinomex Lordelia on how to write a novel, how to get published, etc."
        '
        'RecommendedBooksOnWritingToolStripMenuItem
        '
        Me.RecommendedBooksOnWritingToolStripMenuItem.Name = "RecommendedBooksOnWritingToolStripMenuItem"
        Me.RecommendedBooksOnWritingToolStripMenuItem.Size = New System.Drawing.Size(298, 26)
        Me.RecommendedBooksOnWritingToolStripMenuItem.Text = "Recommended books on writing"
        Me.RecommendedBooksOnWritingToolStripMenuItem.ToolTipText = "A link to the article on author-site.example"
        '
        'PrinomexLordeliaHowToWriteANovelToolStripMenuItem
        '
        Me.PrinomexLordeliaHowToWriteANovelToolStripMenuItem.Name = "PrinomexLordeliaHowToWriteANovelToolStripMenuItem"
        Me.PrinomexLordeliaHowToWriteANovelToolStripMenuItem.Size = New System.Drawing.Size(340, 24)
        Me.PrinomexLordeliaHowToWriteANovelToolStripMenuItem.Text = "How to Write a Novel by Prinomex Lordelia"
        '
        'AndroidIOSKindleVersionOutNowToolStripMenuItem
        '
        Me.AndroidIOSKindleVersionOutNowToolStripMenuItem.Name = "AndroidIOSKindleVersionOutNowToolStripMenuItem"
        Me.AndroidIOSKindleVersionOutNowToolStripMenuItem.Size = New System.Drawing.Size(340, 24)
        Me.AndroidIOSKindleVersionOutNowToolStripMenuItem.Text = "Android/IOS/Kindle version out now"
        '
        'cmdEditProjectNote
        '
        Me.cmdEditProjectNote.AutoSize = True
        Me.cmdEditProjectNote.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdEditProjectNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEditProjectNote.Enabled = False
        Me.cmdEditProjectNote.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdEditProjectNote.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEditProjectNote.Location = New System.Drawing.Point(79, 1)
        Me.cmdEditProjectNote.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.cmdEditProjectNote.Name = "cmdEditProjectNote"
        Me.cmdEditProjectNote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEditProjectNote.Size = New System.Drawing.Size(66, 41)
        Me.cmdEditProjectNote.TabIndex = 48
        Me.cmdEditProjectNote.Text = "Edit"
        Me.cmdEditProjectNote.UseVisualStyleBackColor = False
        '
        'cmdNewProjectNote
        '
        Me.cmdNewProjectNote.AutoSize = True
        Me.cmdNewProjectNote.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdNewProjectNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNewProjectNote.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdNewProjectNote.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNewProjectNote.Location = New System.Drawing.Point(2, 1)
        Me.cmdNewProjectNote.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.cmdNewProjectNote.Name = "cmdNewProjectNote"
        Me.cmdNewProjectNote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNewProjectNote.Size = New System.Drawing.Size(73, 41)
        Me.cmdNewProjectNote.TabIndex = 46
        Me.cmdNewProjectNote.Text = "New"
        Me.cmdNewProjectNote.UseVisualStyleBackColor = False
        '
        'txtSceneTitle
        '
        Me.txtSceneTitle.AcceptsReturn = True
        Me.txtSceneTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtSceneTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSceneTitle.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtSceneTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSceneTitle.Location = New System.Drawing.Point(2, 7)
        Me.txtSceneTitle.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.txtSceneTitle.MaxLength = 0
        Me.txtSceneTitle.Name = "txtSceneTitle"
        Me.txtSceneTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSceneTitle.Size = New System.Drawing.Size(787, 27)
        Me.txtSceneTitle.TabIndex = 3
        Me.txtSceneTitle.Text = "Scene Title"
        '
        'TimerUpdate
        '
        Me.TimerUpdate.Interval = 5000
        '
        'TabControlMain
        '
        Me.TabControlMain.Controls.Add(Me.TabChapterScenes)
        Me.TabControlMain.Controls.Add(Me.tabProjectNotes)
        Me.TabControlMain.Controls.Add(Me.TabProjectChar)
        Me.TabControlMain.Controls.Add(Me.TabProjectLoc)
        Me.TabControlMain.Controls.Add(Me.TabProjectItem)
        Me.TabControlMain.HotTrack = True
        Me.TabControlMain.Location = New System.Drawing.Point(291, 29)
        Me.TabControlMain.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.TabControlMain.Multiline = True
        Me.TabControlMain.Name = "TabControlMain"
        Me.TabControlMain.SelectedIndex = 0
        Me.TabControlMain.Size = New System.Drawing.Size(799, 543)
        Me.TabControlMain.TabIndex = 0
        '
        'TabChapterScenes
        '
        Me.TabChapterScenes.BackColor = System.Drawing.SystemColors.Control
        Me.TabChapterScenes.Controls.Add(Me.SJLScenes)
        Me.TabChapterScenes.Controls.Add(Me.Panel2)
        Me.TabChapterScenes.Controls.Add(Me.Splitter2)
        Me.TabChapterScenes.Controls.Add(Me.TabControlScene)
        Me.TabChapterScenes.Location = New System.Drawing.Point(4, 29)
        Me.TabChapterScenes.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.TabChapterScenes.Name = "TabChapterScenes"
        Me.TabChapterScenes.Size = New System.Drawing.Size(791, 510)
        Me.TabChapterScenes.TabIndex = 0
        Me.TabChapterScenes.Text = "Scenes"
        '
        'SJLScenes
        '
        Me.SJLScenes.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.SJLScenes.AllowDrop = True
        Me.SJLScenes.ContextMenuStrip = Me.ctxScenes
        Me.SJLScenes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SJLScenes.FocusedItem = Nothing
        Me.SJLScenes.FocusedRow = Nothing
        Me.SJLScenes.FocusFrameColor = System.Drawing.SystemColors.GrayText
        Me.SJLScenes.HighlightBG = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SJLScenes.HighlightFG = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.SJLScenes.IconResource = Nothing
        Me.SJLScenes.Location = New System.Drawing.Point(0, 0)
        Me.SJLScenes.Margin = New System.Windows.Forms.Padding(5, 8, 5, 8)
        Me.SJLScenes.Name = "SJLScenes"
        Me.SJLScenes.RowPadding = 3.0!
        Me.SJLScenes.Size = New System.Drawing.Size(791, 286)
        Me.SJLScenes.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Controls.Add(Me.txtSceneTitle)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 286)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.Panel2.MinimumSize = New System.Drawing.Size(0, 35)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.Panel2.Size = New System.Drawing.Size(791, 35)
        Me.Panel2.TabIndex = 46
        '
        'Splitter2
        '
        Me.Splitter2.BackColor = System.Drawing.SystemColors.Control
        Me.Splitter2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(0, 321)
        Me.Splitter2.Margin = New System.Windows.Forms.Padding(1)
        Me.Splitter2.MinimumSize = New System.Drawing.Size(4, 6)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(791, 6)
        Me.Splitter2.TabIndex = 45
        Me.Splitter2.TabStop = False
        '
        'tabProjectNotes
        '
        Me.tabProjectNotes.BackColor = System.Drawing.SystemColors.Control
        Me.tabProjectNotes.Controls.Add(Me.SJLProjectNotes)
        Me.tabProjectNotes.Controls.Add(Me.TableLayoutNoteBar)
        Me.tabProjectNotes.Controls.Add(Me.Splitter3)
        Me.tabProjectNotes.Controls.Add(Me.txtNoteEditor)
        Me.tabProjectNotes.Location = New System.Drawing.Point(4, 29)
        Me.tabProjectNotes.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.tabProjectNotes.Name = "tabProjectNotes"
        Me.tabProjectNotes.Padding = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.tabProjectNotes.Size = New System.Drawing.Size(791, 510)
        Me.tabProjectNotes.TabIndex = 1
        Me.tabProjectNotes.Text = "Project Notes"
        '
        'SJLProjectNotes
        '
        Me.SJLProjectNotes.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.SJLProjectNotes.AllowDrop = True
        Me.SJLProjectNotes.ContextMenuStrip = Me.ctxNotes
        Me.SJLProjectNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SJLProjectNotes.FocusedItem = Nothing
        Me.SJLProjectNotes.FocusedRow = Nothing
        Me.SJLProjectNotes.FocusFrameColor = System.Drawing.SystemColors.GrayText
        Me.SJLProjectNotes.HighlightBG = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SJLProjectNotes.HighlightFG = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.SJLProjectNotes.IconResource = Nothing
        Me.SJLProjectNotes.Location = New System.Drawing.Point(2, 1)
        Me.SJLProjectNotes.Margin = New System.Windows.Forms.Padding(5, 8, 5, 8)
        Me.SJLProjectNotes.Name = "SJLProjectNotes"
        Me.SJLProjectNotes.RowPadding = 2.0!
        Me.SJLProjectNotes.Size = New System.Drawing.Size(787, 392)
        Me.SJLProjectNotes.TabIndex = 0
        '
        'TableLayoutNoteBar
        '
        Me.TableLayoutNoteBar.AutoSize = True
        Me.TableLayoutNoteBar.ColumnCount = 3
        Me.TableLayoutNoteBar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutNoteBar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutNoteBar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutNoteBar.Controls.Add(Me.cmdNewProjectNote, 0, 0)
        Me.TableLayoutNoteBar.Controls.Add(Me.cmdEditProjectNote, 1, 0)
        Me.TableLayoutNoteBar.Controls.Add(Me.lblNoteTitle, 2, 0)
        Me.TableLayoutNoteBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutNoteBar.Location = New System.Drawing.Point(2, 393)
        Me.TableLayoutNoteBar.Margin = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.TableLayoutNoteBar.Name = "TableLayoutNoteBar"
        Me.TableLayoutNoteBar.RowCount = 1
        Me.TableLayoutNoteBar.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutNoteBar.Size = New System.Drawing.Size(787, 43)
        Me.TableLayoutNoteBar.TabIndex = 50
        '
        'lblNoteTitle
        '
        Me.lblNoteTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNoteTitle.Location = New System.Drawing.Point(150, 0)
        Me.lblNoteTitle.Name = "lblNoteTitle"
        Me.lblNoteTitle.Size = New System.Drawing.Size(634, 43)
        Me.lblNoteTitle.TabIndex = 49
        Me.lblNoteTitle.Text = "--"
        Me.lblNoteTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter3
        '
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter3.Location = New System.Drawing.Point(2, 436)
        Me.Splitter3.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(787, 1)
        Me.Splitter3.TabIndex = 45
        Me.Splitter3.TabStop = False
        '
        'TabProjectChar
        '
        Me.TabProjectChar.BackColor = System.Drawing.SystemColors.Control
        Me.TabProjectChar.Controls.Add(Me.SJLProjectChars)
        Me.TabProjectChar.Controls.Add(Me.Splitter4)
        Me.TabProjectChar.Controls.Add(Me.txtCharDesc)
        Me.TabProjectChar.Location = New System.Drawing.Point(4, 29)
        Me.TabProjectChar.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.TabProjectChar.Name = "TabProjectChar"
        Me.TabProjectChar.Padding = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.TabProjectChar.Size = New System.Drawing.Size(791, 510)
        Me.TabProjectChar.TabIndex = 2
        Me.TabProjectChar.Text = "Characters"
        '
        'SJLProjectChars
        '
        Me.SJLProjectChars.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.SJLProjectChars.AllowDrop = True
        Me.SJLProjectChars.ContextMenuStrip = Me.ctxListProjectChar
        Me.SJLProjectChars.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SJLProjectChars.FocusedItem = Nothing
        Me.SJLProjectChars.FocusedRow = Nothing
        Me.SJLProjectChars.FocusFrameColor = System.Drawing.SystemColors.GrayText
        Me.SJLProjectChars.HighlightBG = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SJLProjectChars.HighlightFG = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.SJLProjectChars.IconResource = Nothing
        Me.SJLProjectChars.Location = New System.Drawing.Point(2, 1)
        Me.SJLProjectChars.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.SJLProjectChars.Name = "SJLProjectChars"
        Me.SJLProjectChars.RowPadding = 2.0!
        Me.SJLProjectChars.Size = New System.Drawing.Size(787, 364)
        Me.SJLProjectChars.TabIndex = 19
        '
        'ctxListProjectChar
        '
        Me.ctxListProjectChar.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ctxListProjectChar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewCharToProject, Me.ctxCopyProjectChar, Me.ctxPasteProjectChar})
        Me.ctxListProjectChar.Name = "ctxListProjectChar"
        Me.ctxListProjectChar.Size = New System.Drawing.Size(182, 76)
        '
        'AddNewCharToProject
        '
        Me.AddNewCharToProject.Name = "AddNewCharToProject"
        Me.AddNewCharToProject.Size = New System.Drawing.Size(181, 24)
        Me.AddNewCharToProject.Text = "Add new"
        '
        'ctxCopyProjectChar
        '
        Me.ctxCopyProjectChar.Name = "ctxCopyProjectChar"
        Me.ctxCopyProjectChar.Size = New System.Drawing.Size(181, 24)
        Me.ctxCopyProjectChar.Tag = "Char"
        Me.ctxCopyProjectChar.Text = "Copy"
        '
        'ctxPasteProjectChar
        '
        Me.ctxPasteProjectChar.Name = "ctxPasteProjectChar"
        Me.ctxPasteProjectChar.Size = New System.Drawing.Size(181, 24)
        Me.ctxPasteProjectChar.Tag = "Char"
        Me.ctxPasteProjectChar.Text = "Paste to project"
        '
        'Splitter4
        '
        Me.Splitter4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter4.Location = New System.Drawing.Point(2, 365)
        Me.Splitter4.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.Splitter4.MinimumSize = New System.Drawing.Size(0, 6)
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Size = New System.Drawing.Size(787, 8)
        Me.Splitter4.TabIndex = 18
        Me.Splitter4.TabStop = False
        '
        'txtCharDesc
        '
        Me.txtCharDesc.AcceptsReturn = True
        Me.txtCharDesc.BackColor = System.Drawing.SystemColors.Control
        Me.txtCharDesc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCharDesc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtCharDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCharDesc.Location = New System.Drawing.Point(2, 373)
        Me.txtCharDesc.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.txtCharDesc.MaxLength = 0
        Me.txtCharDesc.Multiline = True
        Me.txtCharDesc.Name = "txtCharDesc"
        Me.txtCharDesc.ReadOnly = True
        Me.txtCharDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCharDesc.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCharDesc.Size = New System.Drawing.Size(787, 136)
        Me.txtCharDesc.TabIndex = 17
        '
        'TabProjectLoc
        '
        Me.TabProjectLoc.BackColor = System.Drawing.SystemColors.Control
        Me.TabProjectLoc.Controls.Add(Me.SJLProjectLoc)
        Me.TabProjectLoc.Controls.Add(Me.Splitter5)
        Me.TabProjectLoc.Controls.Add(Me.txtLocDesc)
        Me.TabProjectLoc.Location = New System.Drawing.Point(4, 29)
        Me.TabProjectLoc.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.TabProjectLoc.Name = "TabProjectLoc"
        Me.TabProjectLoc.Padding = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.TabProjectLoc.Size = New System.Drawing.Size(791, 510)
        Me.TabProjectLoc.TabIndex = 3
        Me.TabProjectLoc.Text = "Locations"
        '
        'SJLProjectLoc
        '
        Me.SJLProjectLoc.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.SJLProjectLoc.AllowDrop = True
        Me.SJLProjectLoc.ContextMenuStrip = Me.ctxListProjectLoc
        Me.SJLProjectLoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SJLProjectLoc.FocusedItem = Nothing
        Me.SJLProjectLoc.FocusedRow = Nothing
        Me.SJLProjectLoc.FocusFrameColor = System.Drawing.SystemColors.GrayText
        Me.SJLProjectLoc.HighlightBG = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SJLProjectLoc.HighlightFG = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.SJLProjectLoc.IconResource = Nothing
        Me.SJLProjectLoc.Location = New System.Drawing.Point(2, 1)
        Me.SJLProjectLoc.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.SJLProjectLoc.Name = "SJLProjectLoc"
        Me.SJLProjectLoc.RowPadding = 2.0!
        Me.SJLProjectLoc.Size = New System.Drawing.Size(787, 364)
        Me.SJLProjectLoc.TabIndex = 22
        '
        'ctxListProjectLoc
        '
        Me.ctxListProjectLoc.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ctxListProjectLoc.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewLocationToProject, Me.ctxCopyProjectLoc, Me.ctxPasteProjectLoc})
        Me.ctxListProjectLoc.Name = "ctxListProjectLoc"
        Me.ctxListProjectLoc.Size = New System.Drawing.Size(182, 76)
        '
        'AddNewLocationToProject
        '
        Me.AddNewLocationToProject.Name = "AddNewLocationToProject"
        Me.AddNewLocationToProject.Size = New System.Drawing.Size(181, 24)
        Me.AddNewLocationToProject.Text = "Add new"
        '
        'ctxCopyProjectLoc
        '
        Me.ctxCopyProjectLoc.Name = "ctxCopyProjectLoc"
        Me.ctxCopyProjectLoc.Size = New System.Drawing.Size(181, 24)
        Me.ctxCopyProjectLoc.Tag = "Loc"
        Me.ctxCopyProjectLoc.Text = "Copy"
        '
        'ctxPasteProjectLoc
        '
        Me.ctxPasteProjectLoc.Name = "ctxPasteProjectLoc"
        Me.ctxPasteProjectLoc.Size = New System.Drawing.Size(181, 24)
        Me.ctxPasteProjectLoc.Tag = "Loc"
        Me.ctxPasteProjectLoc.Text = "Paste to project"
        '
        'Splitter5
        '
        Me.Splitter5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter5.Location = New System.Drawing.Point(2, 365)
        Me.Splitter5.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.Splitter5.Name = "Splitter5"
        Me.Splitter5.Size = New System.Drawing.Size(787, 8)
        Me.Splitter5.TabIndex = 21
        Me.Splitter5.TabStop = False
        '
        'txtLocDesc
        '
        Me.txtLocDesc.AcceptsReturn = True
        Me.txtLocDesc.BackColor = System.Drawing.SystemColors.Control
        Me.txtLocDesc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLocDesc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtLocDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLocDesc.Location = New System.Drawing.Point(2, 373)
        Me.txtLocDesc.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.txtLocDesc.MaxLength = 0
        Me.txtLocDesc.Multiline = True
        Me.txtLocDesc.Name = "txtLocDesc"
        Me.txtLocDesc.ReadOnly = True
        Me.txtLocDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLocDesc.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLocDesc.Size = New System.Drawing.Size(787, 136)
        Me.txtLocDesc.TabIndex = 20
        '
        'TabProjectItem
        '
        Me.TabProjectItem.BackColor = System.Drawing.SystemColors.Control
        Me.TabProjectItem.Controls.Add(Me.SJLProjectItems)
        Me.TabProjectItem.Controls.Add(Me.Splitter6)
        Me.TabProjectItem.Controls.Add(Me.txtItemDesc)
        Me.TabProjectItem.Location = New System.Drawing.Point(4, 29)
        Me.TabProjectItem.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.TabProjectItem.Name = "TabProjectItem"
        Me.TabProjectItem.Padding = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.TabProjectItem.Size = New System.Drawing.Size(791, 510)
        Me.TabProjectItem.TabIndex = 4
        Me.TabProjectItem.Text = "Items"
        '
        'SJLProjectItems
        '
        Me.SJLProjectItems.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.SJLProjectItems.AllowDrop = True
        Me.SJLProjectItems.ContextMenuStrip = Me.ctxListProjectItem
        Me.SJLProjectItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SJLProjectItems.FocusedItem = Nothing
        Me.SJLProjectItems.FocusedRow = Nothing
        Me.SJLProjectItems.FocusFrameColor = System.Drawing.SystemColors.GrayText
        Me.SJLProjectItems.HighlightBG = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SJLProjectItems.HighlightFG = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.SJLProjectItems.IconResource = Nothing
        Me.SJLProjectItems.Location = New System.Drawing.Point(2, 1)
        Me.SJLProjectItems.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.SJLProjectItems.Name = "SJLProjectItems"
        Me.SJLProjectItems.RowPadding = 2.0!
        Me.SJLProjectItems.Size = New System.Drawing.Size(787, 364)
        Me.SJLProjectItems.TabIndex = 23
        '
        'ctxListProjectItem
        '
        Me.ctxListProjectItem.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ctxListProjectItem.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewItemToProject, Me.ctxCopyProjectItems, Me.ctxPasteProjectItems})
        Me.ctxListProjectItem.Name = "ctxListProjectItem"
        Me.ctxListProjectItem.Size = New System.Drawing.Size(182, 76)
        '
        'AddNewItemToProject
        '
        Me.AddNewItemToProject.Name = "AddNewItemToProject"
        Me.AddNewItemToProject.Size = New System.Drawing.Size(181, 24)
        Me.AddNewItemToProject.Text = "Add new"
        '
        'ctxCopyProjectItems
        '
        Me.ctxCopyProjectItems.Name = "ctxCopyProjectItems"
    End Sub

End Class
