' Runs the main window's startup and shutdown, plus a few list event handlers. The Load handler
' works through a fixed sequence: find the settings folder, point the log there, show the splash,
' and derive the settings, globals, servers and theme paths. It then loads settings, theme,
' language, dictionaries and lists, opens a project from the command line or the last session, and
' either runs a batch ebook export and exits or starts the update timer. Most steps have their own
' Try, so one failing step is logged or ignored and startup carries on. The closing handler routes
' a user close through EndProgram, and the notes list drag handlers share the DraggingWhat state.
Imports System.Drawing.Text
Imports LibLorbeto
Imports LibLorbetoControls.CustomControls
Imports LibLorbetoWin
Imports LibLorbetoWin.FTPUpload
Imports LibLorbetoWin.Globals
Imports LibYW7
Imports yWriter7.MainFormSubs
Imports yWriter7.YWSubs

Partial Friend Class frmMain
    Inherits Form

    ''' <summary>
    ''' Order matters here: DATAPATH must be set before anything combines paths with it, and
    ''' cSettings must be loaded before the theme, language, logging flag and editor settings are
    ''' read from it.
    ''' </summary>
    Private Sub frmMain_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load

        Console.WriteLine("Initialising")
        UseNewSceneList = True
        UseNewChapterList = True

        Try
            Console.WriteLine("Ensuring update timer is stopped")
            ' The timer stays off for the whole startup and is only switched back on at the very
            ' end, when no batch export runs.
            TimerUpdate.Enabled = False
        Catch ex As Exception
        End Try

        Try
            Console.WriteLine("Setting up base path")
            ' If the lookup throws, DATAPATH keeps whatever value it already had, and every later
            ' path is built from that.
            DATAPATH = New clsFindSettingsFolder().FindSettingsFolder(ProgName & ".ini", False)
        Catch ex As Exception

        End Try

        Try
            cMailAccounts = New SJMail.clsAccounts(DATAPATH)
            cMailAccounts.LoadAccounts()
        Catch ex As Exception

        End Try

        Try
            Console.WriteLine("Trying to create " & DATAPATH)
            ' The folder is created so that the log, settings, dictionaries and themes written
            ' below have somewhere to go.
            cFile.MkMissingDir(DATAPATH)
        Catch ex As Exception

        End Try

        Console.WriteLine("Setting log file name")
        ' The log is redirected into DATAPATH before the first entry is written, so every startup
        ' entry lands there; critical log events are shown to the user through clog_critical.
        cLog.OverrideLogFilename(IO.Path.Combine(DATAPATH, "Log.txt"))
        AddHandler cLog.Critical, AddressOf clog_critical
        Console.WriteLine("Creating logfile")

        Try
            cLog.AddAction($"{LibLorbetoWin.App.App.Title} {LibLorbetoWin.App.App.Version} startup", True)
            Console.WriteLine("Logging system details")
            cLog.Add(cSubs.SystemData())
            cLog.Add("")
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

        Try
            Console.WriteLine("Creating splash screen")
            Splash = New frmSplash(SplashImage)
            Splash.UpdateSplash("Starting Application")
            Console.WriteLine("Showing splash")
            Splash.Show()
            ' Forcing pending events lets the splash paint before the slower work below begins.
            cDelay.DoEventsForced()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

        'Clear folder: seems odd, but otherwise old ini files linger...
        Try
            Console.WriteLine("Deleting " & cSpecialFolders.LocalAppFolderWithVersion)
            cFile.EraseFolder(cSpecialFolders.LocalAppFolderWithVersion, False)
        Catch ex As Exception

        End Try

        Try
            Console.WriteLine("Docking controls")
            TabControlMain.Dock = DockStyle.Fill
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

        Try
            ' The dictionary folder lives under DATAPATH; it is seeded from the Dict folder beside
            ' the application only when it does not exist yet, so an existing user folder is never
            ' overwritten.
            cSpell.OverridePath(IO.Path.Combine(DATAPATH, "Dict"))
            If Not cFile.FolderExists(cSpell.DictPath) Then
                cLog.AddAction("Installing spelling dictionaries")
                cFile.CopyFolder(IO.Path.Combine(LibLorbetoWin.App.App.Path, "Dict"), cSpell.DictPath, "txt")
            End If
        Catch
        End Try

        ' Each of these paths hangs off DATAPATH; for example, with ProgName "yWriter7" the
        ' settings file is DATAPATH\yWriter7.ini.
        SETTINGS_FILE = IO.Path.Combine(DATAPATH, ProgName & ".ini")
        GLOBALS_FILE = IO.Path.Combine(DATAPATH, "GlobalVars.XML")
        SERVERS_FILE = IO.Path.Combine(DATAPATH, "MailServers.xml")
        ThemeFolder = IO.Path.Combine(DATAPATH, "Themes")

        Try
            Find = New frmFind
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

        Try
            ' The uploader is built over DATAPATH before the FTP drop-downs are filled from it.
            cUploader = New LibLorbetoWin.FTPUpload.clsMain(DATAPATH)
            FillFTPDropDowns()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

        Splash.UpdateSplash("Setting Up")


        SetupStatusNames()

        ' A first run is detected as no ini file and no command-line arguments, so starting with
        ' arguments skips the welcome message and the import offer.
        If Not cFile.FileExists(SETTINGS_FILE) Then
            If modMy.MyApplication.CommandLineArgs.Count = 0 Then
                cLog.AddWarning("Very first run of yWriter (no ini, no command line options.", Reflection.MethodBase.GetCurrentMethod)
                cLang.TransMsgBox("You seem to be running yWriter for the first time.@1@@1@yWriter now has a 'Project Wizard' to help you get started:@1@Just click the Project menu, followed by 'New Project Wizard'",
                                MsgBoxStyle.ApplicationModal, "", {vbCrLf})
                'so with a new install, offer to import from v7
                Dim v7Ini As String = Replace(SETTINGS_FILE, ProgName, "yWriter7", 1, -1, CompareMethod.Text)
                ' Replace with count -1 swaps every case-insensitive occurrence of ProgName in the
                ' full path, so a folder named after the program changes too, e.g.
                ' ...\yWriter8\yWriter8.ini becomes ...\yWriter7\yWriter7.ini.
                Dim v6Ini As String = Replace(SETTINGS_FILE, ProgName, "yWriter6", 1, -1, CompareMethod.Text)
                Dim v5Ini As String = Replace(SETTINGS_FILE, ProgName, "yWriter5", 1, -1, CompareMethod.Text)

                Try
                    ' Only the immediately previous major version is offered, and any other
                    ' version number gets no prompt; the copy happens before LoadSettings, so
                    ' imported values take effect on this run.
                    Select Case yWriterVersion()
                        Case 8
                            If cFile.FileExists(v7Ini) Then
                                If MsgBox("Would you like to import your settings from yWriter 7?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                    cFile.CopyFile(v7Ini, SETTINGS_FILE)
                                End If
                            End If
                        Case 7
                            If cFile.FileExists(v6Ini) Then
                                If MsgBox("Would you like to import your settings from yWriter 6?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                    cFile.CopyFile(v6Ini, SETTINGS_FILE)
                                End If
                            End If
                        Case 6
                            If cFile.FileExists(v5Ini) Then
                                If MsgBox("Would you like to import your settings from yWriter 5?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                    cFile.CopyFile(v5Ini, SETTINGS_FILE)
                                End If
                            End If
                    End Select
                Catch ex As Exception

                End Try
            End If
        End If

        ' The path and size, or "not found", are logged, then settings load either way; with no
        ' file, each sGet below falls back to its default.
        cLog.AddWarning("Settings file: " & SETTINGS_FILE, Reflection.MethodBase.GetCurrentMethod)
        If cFile.FileExists(SETTINGS_FILE) Then
            cLog.AddWarning("Size: " & cFile.Filesize(SETTINGS_FILE), Reflection.MethodBase.GetCurrentMethod)
        Else
            cLog.AddWarning("(not found)", Reflection.MethodBase.GetCurrentMethod)
        End If
        cSettings.LoadSettings(SETTINGS_FILE)

        ' The updater is handed the same settings file that was just loaded.
        Updater = New frmUpdater(SETTINGS_FILE, False)

        Try
            ' The theme file name comes from settings, falling back to yWriterTheme.SJTheme, and
            ' is then applied to this form.
            ReadThemeOnStartup(cSettings.sGet("LastThemeUsed", "yWriterTheme.SJTheme"))
            cTheme.SetTheme(Me)
        Catch ex As Exception

        End Try

        INCLUDES_PATH = cSettings.sGet("IncludesPath", "")
        EBOOK_EXPORT_PATH = cSettings.sGet("EbookExportPath", "")
        Try
            EXTRALOGGING = cSettings.sGet("ExtraLogging", False)
            EnableExtraLoggingToolStripMenuItem.Checked = EXTRALOGGING
        Catch ex As Exception

        End Try

        Try
            cLang.Init(LibLorbetoWin.App.App.Path)
            ' The language comes from settings with English as default; the form is only
            ' translated when another language is chosen, so English uses the form's own text.
            cLang.SetLanguage(cSettings.sGet("LangID", "English"))
            cLang.FillLanguageMenu(mnuChooseLang)
            AttachLangMenus()

            If cLang.CurrentLanguage <> "English" Then
                cLang.TranslateForm(Me)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

        Try
            cFormFont.SetFormFont(Me, cUIFont.UIFont)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

        Try
            tssVersion.Text = "v:" & LibLorbetoWin.App.App.Version()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

        Splash.UpdateSplash("Loading Pronunciations")
        cDict.LoadWords(DATAPATH, "YW7Pron.txt")


        Splash.UpdateSplash("Loading Dictionaries")
        Try
            LoadSpellingDictionaries()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

        ' The menu check mirrors the setting, defaulting to on, and decides below whether the last
        ' project is reopened.
        If cSettings.sGet("LoadPreviousProjectOnStartup", True) Then
            tsmLoadPrevProject.Checked = True
        Else
            tsmLoadPrevProject.Checked = False
        End If

        ReadCurrentEditorSettings()

        Try
            PickFont = New frmPickFont("EditorFontName", "EditorFontSize")
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

        SetupLists()

        Try
            SetupWindows()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

        RedrawGrids()

        ' A project given on the command line wins; the last project is only reopened when
        ' LoadFromCommandline returns False, the option is checked and the stored path is
        ' non-empty.
        If Not LoadFromCommandline() Then
            If tsmLoadPrevProject.Checked Then
                Dim LastProject As String = cSettings.sGet("LastProjectFileV7", "")
                Try
                    If LastProject.Length > 0 Then
                        LoadLastProject(LastProject)
                    End If
                Catch ex As Exception
                    cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
                End Try

            End If
        End If

        LoadUDW()
        UpdateRecent()
        Splash.UpdateSplash("Startup Complete")

        ' The splash is hidden only after the project load, so it stays up through it.
        Splash.DoHide()
        CheckReg()
        If Registered Then
            cLog.AddWarning("Registered to " & RegName, Reflection.MethodBase.GetCurrentMethod)
        End If

        GlobalVariablesToolStripMenuItem.Visible = True
        ProjectVariablesToolStripMenuItem.Visible = True

        Try
            Dim GlobalVars As String = ""
            ' GlobalVars starts empty and receives the file's text, which is then handed to
            ' cVarsGlobal as XML.
            cFile.ReadTextAuto(GLOBALS_FILE, GlobalVars, False)
            cVarsGlobal.CreateFromXML(GlobalVars)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try


        Try
            ' Batch modes need a loaded project; the ebook profile mode is tested first, so when
            ' both flags are set the preset mode never runs. With an empty project, control falls
            ' to the normal interactive path and the timer starts.
            Dim cEbookSettings As New clsEbookExportSettings With {
                    .DoNotShowForm = GenWithNoUI
                }
            If Not cProject.IsEmpty And GenEbookAndQuit Then
                cLog.Add("Generating ebook and exiting")
                ExportToEbook(cEbookSettings, GenEbookProfileName)
                EndProgram()
            ElseIf Not cProject.IsEmpty And GenPresetAndQuit Then
                cLog.Add("Generating preset and exiting")
                cEbookSettings.UsePreset = True
                cEbookSettings.PresetName = GenPresetName
                ExportToEbook(cEbookSettings, "")
                EndProgram()
            Else
                TimerUpdate.Enabled = True
            End If
        Catch ex As Exception
            LogAndShow(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Each of the twelve list controls gets its column setup, always with False as the second
    ''' argument.
    ''' </summary>
    Private Sub SetupLists()
        SetupChapterList(Me.SJLChapters, False)
        SetupSceneList(Me.SJLScenes, False)
        SetupProjectNotes(Me.SJLProjectNotes, False)
        SetupProjectChars(Me.SJLProjectChars, False)
        SetupItemList(Me.SJLProjectItems, False)
        SetupLocList(Me.SJLProjectLoc, False)
        SetupSceneContainsItemsList(Me.SJLItemsUsed, False)
        SetupSceneContainsLocList(Me.SJLLocUsed, False)
        SetupSceneContainsCharList(Me.SJLCharUsed, False)
        SetupAllItemsList(Me.SJLItemsAll, False)
        SetupAllLocList(Me.SJLLocAll, False)
        SetupAllCharList(Me.SJLCharAll, False)

    End Sub

    ''' <summary>
    ''' Handler attached to cLog.Critical during Load; it shows the message in a box.
    ''' </summary>
    Private Sub clog_critical(Message As String)
        MsgBox(Message)
    End Sub

    ''' <summary>
    ''' Returns True only when an existing theme file loads, taking LoadTheme's result. When the
    ''' file is missing, a theme is built from the older per-colour settings and their defaults,
    ''' saved under that name, and False is returned. Either way THEMEFILE is set and its file name
    ''' is stored as LastThemeUsed. Any exception is swallowed and the current RetVal is returned.
    ''' </summary>
    Private Function ReadThemeOnStartup(ThemeName As String) As Boolean
        Dim RetVal As Boolean = False
        Try
            cFile.MkMissingDir(ThemeFolder)

            THEMEFILE = IO.Path.Combine(ThemeFolder, ThemeName)
            If cFile.FileExists(THEMEFILE) Then
                RetVal = cTheme.LoadTheme(THEMEFILE)
            Else
                cTheme.Colour(ColourNames.Spelling) = cSettings.sGet("EditorSpellingColour", DefaultSpellingColour)
                cTheme.Colour(ColourNames.Characters) = cSettings.sGet("EditorCharColour", DefaultCharColour)
                cTheme.Colour(ColourNames.Locations) = cSettings.sGet("EditorLocationsColour", DefaultLocationsColour)
                cTheme.Colour(ColourNames.Items) = cSettings.sGet("EditorItemsColour", DefaultItemsColour)
                cTheme.Colour(ColourNames.EditorBG) = cSettings.sGet("EditorBG5", DefaultEditorBGColour)
                cTheme.Colour(ColourNames.EditorFG) = cSettings.sGet("EditorFG5", DefaultEditorFGColour)
                cTheme.SaveTheme(THEMEFILE)
            End If

            cSettings.sSet("LastThemeUsed", cFile.FileOnly(THEMEFILE))
        Catch

        End Try
        Return RetVal
    End Function

    Private Sub LoadSpellingDictionaries()
        Try
            ' InitDict reports whether any dictionary was found, which decides the message logged;
            ' the invalid-character set is then updated from the PunctuationChars setting, empty
            ' by default.
            If cSpell.InitDict(DATAPATH) Then
                cLog.AddWarning("One or more dictionaries found: spell check enabled", Reflection.MethodBase.GetCurrentMethod)
            Else
                cLog.AddWarning("No dictionaries found: spell check disabled")
                cLog.AddWarning("(See the help file if you'd like to add a dictionary to yWriter)")
            End If
            cLog.AddWarning("Dictionary folder: " & cSpell.DictionaryFolder)
            cSpell.UpdateInvalidChars(cSettings.sGet("PunctuationChars", ""))
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' A close is refused while the project is loading or saving. A user close is always cancelled
    ''' here and shutdown is left to EndProgram, which is skipped when EditorWindowsOpenWarning
    ''' returns True. Closes for any other reason pass through without EndProgram.
    ''' </summary>
    Private Sub frmMain_FormClosing(eventSender As Object, eventArgs As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If cProject.Loading Or cProject.Saving Then
                cLog.AddWarning("Cancelled main form close because project is still saving")
                eventArgs.Cancel = True
                Exit Sub
            End If

            If eventArgs.CloseReason = CloseReason.UserClosing Then
                eventArgs.Cancel = True
                If EditorWindowsOpenWarning() Then
                    Exit Sub
                End If
                EndProgram()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Shorthand that passes -1 as the scene ID.
    ''' </summary>
    Private Sub DisplayChapterAndFillScenes(ChID As Integer, SkipIfAlreadyShowing As Boolean)
        DisplayChapterAndFillScenes(ChID, SkipIfAlreadyShowing, -1)
    End Sub

    Private Sub DisplayChapterAndFillScenes(ChID As Integer, SkipIfAlreadyShowing As Boolean, ScID As Integer)
        Try
            ' This reduces to: redisplay unless SkipIfAlreadyShowing is True and ChID already
            ' equals ShowingChID. With chapter 3 showing, (3, True) skips the description but
            ' still refills the scenes, while (3, False) or (4, True) redisplay.
            If Not SkipIfAlreadyShowing Or (SkipIfAlreadyShowing And Not ChID = ShowingChID) Then
                ShowingChID = ChID
                DisplayChapterDesc(ChID)
            End If

            ' The scene list is refilled on every call, from ShowingChID rather than ChID, and the
            ' drag state is reset afterwards.
            FillSceneListNew(ShowingChID, ScID)
            ResetDraggingWhat()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' All three item lists share this handler; sender tells EditSelected which list's selection to
    ''' open.
    ''' </summary>
    Private Sub SJListItems_MouseDoubleClick(sender As Object, e As EventArgs) Handles SJLProjectItems.MouseDoubleclick, SJLItemsUsed.MouseDoubleclick, SJLItemsAll.MouseDoubleclick
        Try
            EditSelected(sender, eRecord.Items)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the item lists, for the three location lists.
    ''' </summary>
    Private Sub ListLoc_MouseDoubleClick(Sender As Object, e As EventArgs) Handles SJLLocUsed.MouseDoubleclick, SJLLocAll.MouseDoubleclick, SJLProjectLoc.MouseDoubleclick
        Try
            EditSelected(Sender, eRecord.Locations)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub ListNotes_DragDrop(Sender As Object, e As DragEventArgs) Handles SJLProjectNotes.DragDrop
        Try
            ' A drop is only accepted when the drag began in this notes list, since ItemDrag sets
            ' DraggingWhat to Notes; anything else is refused.
            If DraggingWhat <> eRecord.Notes Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If


            HandleRecordsDrop(DragHandler, Sender, e, DragDropEffects.Move, True, GetSelectedSceneIDs(Me), cProject, DraggingWhat)
            ' After the drop is handled, the drag state goes back to Global, so a later drop
            ' without a fresh ItemDrag is refused.
            DraggingWhat = eRecord.Global

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub ListNotes_ItemDrag(Sender As Object, e As DragEventArgs) Handles SJLProjectNotes.ItemDrag
        Try
            ' Marks the drag as notes and stores the dragged rows, which is what
            ' ListNotes_DragDrop checks and moves.
            DraggingWhat = eRecord.Notes
            DragHandler.StoreDraggingRows(Sender)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

End Class
