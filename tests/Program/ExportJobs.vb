Imports LibYW7
Imports Xunit

Public Class ExportJobTests

    ' The conversion script the ebook export writes has no run bit off Windows: the main window
    ' has the shell read it.
    <Fact>
    Public Sub EbookBatchRunnerRunsTheScriptWithTheShell()
        Dim Folder As String = ProjectTests.NewFolder()
        Dim Script As String = IO.Path.Combine(Folder, "Convert To Epub.sh")
        IO.File.WriteAllText(Script, "echo done > """ & IO.Path.Combine(Folder, "ran.txt") & """" & vbLf)
        Using Main As New yWriter7.frmMain
            GetType(yWriter7.frmMain).GetMethod("EbookBatchRunner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main, {Script})
        End Using
        Assert.True(IO.File.Exists(IO.Path.Combine(Folder, "ran.txt")))
    End Sub

    ' OK with no LaTeX profile chosen says so and leaves the picker open for a profile.
    <Fact>
    Public Sub LatexPickerStaysOpenWithNoProfile()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Dim StillOpen As Boolean
        Using Picker As New yWriter7.frmPickChapters(P, New clsPickOpts With {.EnableLatexSelect = True})
            ' The message is closed as soon as it is up.
            Dim CloseMessage As New Timer With {.Interval = 200}
            AddHandler CloseMessage.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(F) F IsNot Picker).ToList.ForEach(Sub(F) F.Close())
            AddHandler Picker.Shown,
                Sub() Picker.BeginInvoke(
                    Sub()
                        CloseMessage.Start()
                        Picker.cmdOk.PerformClick()
                        CloseMessage.Stop()
                        Picker.BeginInvoke(Sub()
                                               StillOpen = Picker.Visible AndAlso Picker.DialogResult = DialogResult.None
                                               Picker.cmdCancel.PerformClick()
                                           End Sub)
                    End Sub)
            Picker.ShowDialog()
        End Using
        Assert.True(StillOpen)
        P.Clear()
    End Sub

    ' OK in Presets mode with no preset chosen shows the error and does not close as OK.
    <Fact>
    Public Sub PresetPickerWithNoPresetDoesNotCloseAsOK()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Dim Result As DialogResult
        Using Picker As New yWriter7.frmPickChapters(P, New clsPickOpts)
            Dim CloseMessage As New Timer With {.Interval = 200}
            AddHandler CloseMessage.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(F) F IsNot Picker).ToList.ForEach(Sub(F) F.Close())
            AddHandler Picker.Shown,
                Sub() Picker.BeginInvoke(
                    Sub()
                        Picker.optPresets.Checked = True
                        CloseMessage.Start()
                        Picker.cmdOk.PerformClick()
                        CloseMessage.Stop()
                        Picker.BeginInvoke(Sub() If Picker.Visible Then Picker.cmdCancel.PerformClick())
                    End Sub)
            Result = Picker.ShowDialog()
        End Using
        Assert.NotEqual(DialogResult.OK, Result)
        P.Clear()
    End Sub

    ' All takes the ebook box, exporter and viewpoint the picker shows, as OK does, not those the
    ' options held before it opened.
    <Fact>
    Public Sub PickerAllButtonTakesTheEbookBoxAndViewpointShown()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Dim Opts As New clsPickOpts With {.RunCalibre = True, .EbookExporterName = "Old", .VPID = 5}
        Using Picker As New yWriter7.frmPickChapters(P, Opts)
            Picker.Show()
            Picker.cmdAll.PerformClick()
        End Using
        Assert.False(Opts.RunCalibre)
        Assert.Equal("", Opts.EbookExporterName)
        Assert.Equal(-1, Opts.VPID)
        P.Clear()
    End Sub

    ' An ebook exporter file whose Tag Filter is Tag (its ExporterTags set, as its window saves
    ' it). Neither epub nor mobi: the export stops at the HTML that Calibre would convert.
    Private Shared Sub SaveExporter(P As clsProject, Name As String, Tag As String)
        Dim Exporter As New LibLorbeto.clsSettings
        Exporter.sSet("ExportToEpub", False)
        Exporter.sSet("ExportToMobi", False)
        Exporter.AddToSet("ExporterTags", Tag)
        Exporter.SaveSettings(clsEpub.CreateFilenameFromExportName(P.EBKFolder, Name))
    End Sub

    ' /EBOOK with an exporter whose Tag Filter is "print" (its ExporterTags set, as its window
    ' saves it): the scene that requires "print" goes in, the one that requires "epub" stays out.
    <Fact>
    Public Sub EbookExportKeepsTheScenesOfTheExportersTags()
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Dim Ch1 As Integer = P.Chapters.ChapterByIndex(1).ID
        P.SceneByChIDAndIndex(Ch1, 1).UseExporterTags = True
        P.SceneByChIDAndIndex(Ch1, 1).AddToActiveExporterTags("print")
        P.SceneByChIDAndIndex(Ch1, 2).UseExporterTags = True
        P.SceneByChIDAndIndex(Ch1, 2).AddToActiveExporterTags("epub")
        Assert.True(P.CriticalSave)
        SaveExporter(P, "Print", "print")
        MainWindow.WithMainWindow(P.FileWithPath,
            Sub(frm) GetType(yWriter7.frmMain).GetMethod("ExportToEbook", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {New clsEbookExportSettings With {.DoNotShowForm = True}, "Print"}))
        Dim Html As String = IO.File.ReadAllText(IO.Path.Combine(P.ExportFolder, "Print.html"))
        Assert.Contains("Edmund came to the town on a wet night.", Html)
        Assert.DoesNotContain("The inn was full", Html)
    End Sub

    ' A project whose first scene requires Tag "print" and second "epub", with exporters Print
    ' ("print") and Other ("epub"), and Other used last.
    Private Shared Function ProjectWithPrintAndOtherExporters() As clsProject
        Dim P As clsProject = ProjectTests.SmallProject(ProjectTests.NewFolder())
        Dim Ch1 As Integer = P.Chapters.ChapterByIndex(1).ID
        For Each Tag As String In {"print", "epub"}
            Dim Sc As clsScene = P.SceneByChIDAndIndex(Ch1, If(Tag = "print", 1, 2))
            Sc.UseExporterTags = True
            Sc.AddToActiveExporterTags(Tag)
            SaveExporter(P, If(Tag = "print", "Print", "Other"), Tag)
        Next
        P.MRUEbookRecipe = "Other"
        Return P
    End Function

    ' Export Project > to epub/mobi (using Calibre) with Choose run in the picker, then OK; the
    ' HTML it writes is read back and must hold the "print" scene, not the "epub" one.
    Private Shared Sub EbookExportThroughThePicker(P As clsProject, HtmlName As String, Choose As Action(Of yWriter7.frmPickChapters))
        Assert.True(P.CriticalSave)
        Dim Pick As New Timer With {.Interval = 200}
        AddHandler Pick.Tick,
            Sub()
                Dim Picker = Application.OpenForms.OfType(Of yWriter7.frmPickChapters).FirstOrDefault
                If Picker Is Nothing OrElse Not Picker.Visible Then Return
                Pick.Stop()
                Choose(Picker)
                Picker.cmdOk.PerformClick()
            End Sub
        Pick.Start()
        MainWindow.WithMainWindow(P.FileWithPath, Sub(frm) frm.ToEbookToolStripMenuItem.PerformClick())
        Pick.Stop()
        Dim Html As String = IO.File.ReadAllText(IO.Path.Combine(P.ExportFolder, HtmlName))
        Assert.Contains("Edmund came to the town on a wet night.", Html)
        Assert.DoesNotContain("The inn was full", Html)
    End Sub

    ' Picker > Presets > PrintPreset (Export Filename MyPresetBook, exporter Print) after Other
    ' was used last: the HTML is MyPresetBook.html, filtered by Print.
    <Fact>
    Public Sub EbookExportOfAPresetPickedInThePickerUsesItsFilenameAndExporter()
        Dim P As clsProject = ProjectWithPrintAndOtherExporters()
        Dim Preset As New clsPreset With {.Name = "PrintPreset", .RecipeFilename = "MyPresetBook", .EbookRecipeKey = "Print", .LEGACY_ChIDsSemiColonSeparated = P.Chapters.ChapterByIndex(1).ID & ";"}
        P.cPresets.Add(Preset, Preset.Name)
        EbookExportThroughThePicker(P, "MyPresetBook.html",
            Sub(Picker)
                Picker.optPresets.Checked = True
                Picker.cmbPresets.SelectedItem = "PrintPreset"
            End Sub)
    End Sub

    ' Picker in Chapters mode, Create Ebook ticked, exporter Print picked after Other was used
    ' last: the first run already writes Print.html, filtered by Print.
    <Fact>
    Public Sub EbookExportOfAnExporterPickedInChaptersModeUsesItAtOnce()
        EbookExportThroughThePicker(ProjectWithPrintAndOtherExporters(), "Print.html",
            Sub(Picker)
                Picker.chkShowMobiEpubSelect.Checked = True
                Picker.cmbEbookExporters.SelectedItem = "Print"
            End Sub)
    End Sub

End Class
