' Renders scenes into clsReport HTML, either as text alone or with a gray italic metadata block
' placed before the text. The metadata covers chapter, viewpoint, other characters, locations,
' items, four custom fields, goal/conflict/outcome and description. Scene text is expanded by
' MarkupWithParsedVars using colVars, which is read from the project at construction, and is then
' converted to HTML by clsMarkupToHTML. Print shows several picked scenes at ReportFile,
' PrintScene shows one scene under a generated name in the export folder, and PrintSceneToFile
' writes one scene's text to a given file and returns whether it succeeded. colVars holds the
' project's variables as of the last read, so RereadVars must be called after they change.
Option Strict Off
Option Explicit On


Imports LibLorbeto
Imports LibLorbeto.Globals

Public Class clsPrintScene
    Implements IReport

    Private _ReportName As String = "yWriter Report"
    Private cProject As clsProject


    Event PrintProgress(ProgressString As String) Implements IReport.PrintProgress

    Property ReportName As String Implements IReport.ReportName
        Get
            Return _ReportName
        End Get
        Set(value As String)
            _ReportName = value
        End Set
    End Property


    ''' <summary>
    ''' Replaced wholesale by ExtractVars in the constructor and in RereadVars, and passed to every
    ''' scene-text rendering.
    ''' </summary>
    Public colVars As New clsCollection(Of clsVar)

    Public Sub New(ProjectClass As clsProject)
        cProject = ProjectClass

        colVars = ExtractVars(cProject)
    End Sub

    Sub RereadVars()
        colVars = ExtractVars(cProject)
    End Sub

    Public Function PrintSceneToFile(ExportFilename As String, ScID As Integer) As Boolean
        ' Any exception is logged with cLog.AddAction and not rethrown, so the False result is the
        ' only failure signal.
        PrintSceneToFile = False

        Try
            Dim Scene = cProject.SceneByID(ScID)

            ' The report gets no title and no footer, and only its accumulated content is written
            ' out.
            Dim Rpt As New clsReport("")
            LocalPrintSceneText(Scene, Rpt)

            cFile.WriteAsciiForced(ExportFilename, Rpt.ReportContent)

            PrintSceneToFile = True
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Function

    Sub Print(cOpts As clsPickOpts) Implements IReport.Print
        Dim WithText = cOpts.SceneTextOnly
        Dim Rpt As New clsReport("Selected Scenes in " & cProject.Title)
        Dim ThisScene As clsScene


        Dim Count As Integer = 0
        ' Scenes appear in colPickedScIDs order. In text-only mode they run together with no
        ' break. In full mode a page break goes between scenes but not after the last, so three
        ' scenes get breaks after the first and the second.
        For Each VarID As Integer In cOpts.colPickedScIDs

            Count = Count + 1

            If WithText Then
                ThisScene = cProject.SceneByID(VarID)
                LocalPrintSceneText(ThisScene, Rpt)
            Else
                LocalPrintScene(VarID, Rpt)
                If Count < cOpts.colPickedScIDs.Count Then
                    Rpt.AddText(Rpt.PageBreakCode, True)
                End If
            End If
        Next

        Rpt.AddFooter(Compat.App.Title)
        Rpt.CreateAndShow(cOpts.ReportFile)

        RaiseEvent PrintProgress("Printing Complete")
    End Sub

    Sub PrintScene(cOpts As clsPickOpts, ScID As Integer)
        Try
            ' Any failure from lookup, rendering or showing propagates to the caller through the
            ' Catch.
            Dim Rpt As New clsReport(cProject.SceneByID(ScID).Title)
            WriteSceneToReport(cOpts, ScID, Rpt)

            Rpt.AddFooter(Compat.App.Title)
            Rpt.GenFilenameCreateAndShow(cProject.ExportFolder)

            RaiseEvent PrintProgress("Printing Complete")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Appends to a report supplied by the caller without adding a footer or showing it, so callers
    ''' can gather several scenes into one report.
    ''' </summary>
    Sub WriteSceneToReport(cOpts As clsPickOpts, ScID As Integer, Report As clsReport)
        Dim ThisScene As clsScene = cProject.SceneByID(ScID)

        If cOpts.SceneTextOnly Then
            LocalPrintSceneText(ThisScene, Report)
        Else
            LocalPrintScene(ScID, Report)
        End If
    End Sub

    ''' <summary>
    ''' The header and text are wrapped in a one-cell table. Exceptions are passed to cLog.AddAction
    ''' and not rethrown here, so a failing scene can leave partial output while Print carries on
    ''' with the next one.
    ''' </summary>
    Private Sub LocalPrintScene(ScID As Integer, Report As clsReport)
        Try
            Dim ThisScene As clsScene = cProject.SceneByID(ScID)

            Dim ThisChapter As clsChapter = cProject.ChapterByID(ThisScene.BelongsToChID)

            Dim FldCount As Integer

            RaiseEvent PrintProgress("Printing Scene ID " & ScID)

            Report.OpenTable()
            Report.OpenRow()
            Report.OpenCell()

            Report.AddBR()

            Report.AddText("<i><font color='gray'>", True)

            Report.AddText("<hr>", True)


            ' A scene is labelled UNUSED when either the scene itself or its chapter is marked
            ' unused.
            If ThisScene.Unused Or cProject.ChapterByID(ThisScene.BelongsToChID).Unused Then
                Report.AddText("UNUSED Scene: " & Report.Bold(ThisScene.Title), True)
            Else
                Report.AddText("Title: " & Report.Bold(ThisScene.Title), True)
            End If

            Report.AddBR()

            Report.AddText("Chapter: " & Report.Bold(ThisChapter.Title) & ", Scene # " & Report.Bold(CStr(ThisChapter.SceneIndex(ThisScene.ID))), True)

            Report.AddBR()
            Report.AddText("Viewpoint: " & Report.Bold(cProject.CharByID(ThisScene.ViewPointID).Title), True)
            ' The viewpoint line comes from ViewPointID, and the Also Present list starts at
            ' character slot 2, so slot 1 is never listed there.
            If ThisScene.CharCount > 1 Then
                Report.AddText(".  Also Present: ", True)
                For FldCount = 2 To ThisScene.CharCount
                    Report.AddText(cProject.CharByID(ThisScene.CharID(FldCount)).Title, True) 'all the rest, if any.
                    If FldCount < ThisScene.CharCount Then Report.AddText(", ", True)
                Next
            End If

            'Locations
            Report.AddBR()
            If ThisScene.LocationCount > 0 Then
                Report.AddText("Location(s): ", True)
                For FldCount = 1 To ThisScene.LocationCount
                    Report.AddText(cProject.LocationByID(ThisScene.LocationID(FldCount)).Title, True)
                    If FldCount < ThisScene.LocationCount Then Report.AddText(", ", True)
                Next
                Report.AddBR()
            End If

            'Items
            If ThisScene.ItemCount > 0 Then
                Report.AddText("Item(s): ", True)
                For FldCount = 1 To ThisScene.ItemCount
                    Report.AddText(cProject.ItemByID(ThisScene.ItemID(FldCount)).Title, True)
                    If FldCount < ThisScene.ItemCount Then Report.AddText(", ", True)
                Next
                Report.AddBR()
            End If

            ' Exactly four custom fields are written on one line, each titled by the project's
            ' FieldTitle and separated by commas.
            For FldCount = 1 To 4
                Report.AddText(cProject.FieldTitle(FldCount) & ": " & ThisScene.Field(FldCount).ToString, True)
                If FldCount < 4 Then Report.AddText(", ", True)
            Next FldCount
            Report.AddBR()

            ' Reaction scenes reuse the Goal, Conflict and Outcome values under the labels
            ' Reaction, Dilemma and Decision. Empty values are omitted, and labels go through
            ' cLang for translation.
            If ThisScene.ReactionScene Then
                If ThisScene.Goal <> "" Then
                    Report.AddText(cLang.GetTranslation("Reaction: ") & Report.Bold(ThisScene.Goal), True)
                    Report.AddBR()
                End If
                If ThisScene.Conflict <> "" Then
                    Report.AddText(cLang.GetTranslation("Dilemma: ") & Report.Bold(ThisScene.Conflict), True)
                    Report.AddBR()
                End If
                If ThisScene.Outcome <> "" Then
                    Report.AddText(cLang.GetTranslation("Decision: ") & Report.Bold(ThisScene.Outcome), True)
                    Report.AddBR()
                End If
            Else
                If ThisScene.Goal <> "" Then
                    Report.AddText(cLang.GetTranslation("Goal: ") & Report.Bold(ThisScene.Goal), True)
                    Report.AddBR()
                End If
                If ThisScene.Conflict <> "" Then
                    Report.AddText(cLang.GetTranslation("Conflict: ") & Report.Bold(ThisScene.Conflict), True)
                    Report.AddBR()
                End If
                If ThisScene.Outcome <> "" Then
                    Report.AddText(cLang.GetTranslation("Outcome: ") & Report.Bold(ThisScene.Outcome), True)
                    Report.AddBR()
                End If
            End If

            ' A description containing only whitespace is skipped entirely.
            If ThisScene.DescText.Trim <> "" Then
                Report.AddBR()
                Report.AddText("Desc: " & ThisScene.DescText, True)
                Report.AddBR(2)
            End If

            Report.AddText("</i></font>", True)

            Report.AddText("<hr><br />", True)

            LocalPrintSceneText(ThisScene, Report)
            Report.AddBR(2)


            Report.CloseCell()
            Report.CloseRow()
            Report.CloseTable()

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' AddText is called here with False as its second argument, unlike the True used for the
    ''' header lines.
    ''' </summary>
    Private Sub LocalPrintSceneText(Scene As clsScene, Report As clsReport)
        'for now, we handle nested quotes directly, discarding the parent quote ID's. No processing required

        Dim ScText As String = MarkupWithParsedVars(cProject, Scene, New clsCollection(Of String), eFinalExportType.Html, "", colVars)

        Dim Mti As New clsMarkupToHTML
        Dim MTIResult As String = Mti.MarkupToHTMLExport(ScText, False)

        Report.AddText(MTIResult, False)
    End Sub

End Class
