' Exports a project's scene metadata as plain-text reports into the project's export folder. Named
' presets map to sets of field codes. Picking one in the combo box ticks the checkboxes in
' pnlFields whose Tag matches a code, and Generate reads the ticked tags back. BuildMetadata walks
' the narrative scenes in order and writes a project header, the canonical rows, then the chosen
' fields for each scene; WriteAndRun saves that text and opens it. Generate All runs every preset
' in turn, one file each, and FilteredMetadataExport writes a flatter layout where each entry
' carries its own chapter and scene IDs.
Imports LibLorbeto
Imports LibLorbetoWin
Imports LibLorbetoWin.Globals
Imports LibYW7

Public Class frmMetadataExport

    Private Class ReportPreset
        Public Property Name As String
        Public Property Fields As String()

        Public Sub New(Name As String, Fields As String())
            Me.Name = Name
            Me.Fields = Fields
        End Sub
    End Class

    ''' <summary>
    ''' Combo box indexes map straight onto this list because the Load handler adds items in list
    ''' order, so the two must stay in step.
    ''' </summary>
    Private ReadOnly Presets As New List(Of ReportPreset)

    ''' <summary>
    ''' Set once by the constructor; every report builder reads its scenes and header values from
    ''' it.
    ''' </summary>
    Private cProject As clsProject

    Public Sub New(P As clsProject)
        MyBase.New()
        InitializeComponent()
        cProject = P
    End Sub

    Private Sub frmMetadataExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LibLorbetoWin.Globals.modGlobals.StandardFormSetup(Me)
        BuildPresets()

        For Each P In Presets
            cboReport.Items.Add(P.Name)
        Next
        ' Setting the index raises SelectedIndexChanged, so the first preset's fields are ticked
        ' as soon as the form opens.
        If cboReport.Items.Count > 0 Then cboReport.SelectedIndex = 0
    End Sub

    Private Sub BuildPresets()
        ' Clearing first keeps a repeated call from duplicating presets and shifting the combo
        ' mapping.
        Presets.Clear()
        ' Codes must match checkbox Tag text exactly, since SetFields compares with a
        ' case-sensitive Contains.
        Presets.Add(New ReportPreset("Summaries", New String() {"SUM"}))
        Presets.Add(New ReportPreset("Scene Titles", New String() {"TITLE"}))
        Presets.Add(New ReportPreset("Minimal + Story", New String() {"TITLE", "SUM", "N"}))
        Presets.Add(New ReportPreset("Scene Relevance", New String() {
                                     "TITLE", "SUM", "N", "C", "E", "K", "R", "SET", "O", "REF"}))
        Presets.Add(New ReportPreset("Setup & Payoff", New String() {
                                     "TITLE", "SUM", "S", "P", "Q", "N", "K", "R", "SET", "O", "REF"}))
        Presets.Add(New ReportPreset("Plot", New String() {"TITLE", "SUM", "N", "S", "P", "Q", "REF"}))
        Presets.Add(New ReportPreset("Character", New String() {"TITLE", "SUM", "C", "K", "R", "SET", "REF"}))
        Presets.Add(New ReportPreset("Location", New String() {"TITLE", "SUM", "E", "C", "N", "O"}))
        Presets.Add(New ReportPreset("Everything", New String() {
                                     "TITLE", "SUM", "E", "C", "PHYS", "K", "R", "SET", "N", "S", "P", "Q", "O",
                                     "REF", "CMT"}))

    End Sub

    Private Sub cboReport_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboReport.SelectedIndexChanged
        ' An index of -1 means nothing is selected, which would otherwise fail the list lookup.
        If cboReport.SelectedIndex < 0 Then Return
        Dim P = Presets(cboReport.SelectedIndex)
        SetFields(P.Fields)
    End Sub

    Private Sub SetFields(Fields As String())
        For Each Item In pnlFields.Controls
            If TypeOf Item Is CheckBox Then
                Dim C = CType(Item, CheckBox)
                ' Boxes whose tag is absent from the preset are cleared, so the panel mirrors the
                ' preset exactly; other controls are left untouched.
                C.Checked = Fields.Contains(C.Tag.ToString)
            End If
        Next
    End Sub

    Private Function GetSelectedFields() As String()
        Dim Res As New List(Of String)
        For Each Item In pnlFields.Controls
            If TypeOf Item Is CheckBox Then
                Dim C = CType(Item, CheckBox)
                If C.Checked Then Res.Add(C.Tag.ToString)
            End If
        Next
        ' Order follows pnlFields.Controls, not any preset's order, and that is the order fields
        ' are written for each scene.
        Return Res.ToArray
    End Function

    ' Shared between single + All.
    Private Function BuildMetadata(Fields As String()) As String
        Dim SB As New System.Text.StringBuilder

        ' Scenes arrive in finished-novel order, which is the order the report follows.
        Dim CNS = modChapterScenes.GetNarrativeScenesInOrder(cProject)

        SB.AppendLine("SERIES=" & cProject.SeriesName)
        SB.AppendLine("NUMBER=" & cProject.SeriesIndex)
        SB.AppendLine("NOVEL=" & cProject.Title)
        ' Codes are joined without spaces, e.g. "TITLE,SUM,N".
        SB.AppendLine("FIELDS=" & Join(Fields, ","))

        SB.AppendLine(modMetadata.BuildCanonicalRows(cProject))
        SB.AppendLine()
        SB.AppendLine("Scenes are presented in the same order as they appear in the finished " &
                      "novel. The ScID value is not relevant to sort order.")
        SB.AppendLine()

        ' The flags record whether the chapter and scene headings are already written. They reset
        ' only when the ID changes, so each heading appears once and only above a scene that
        ' produced content. Because the flags start False, the first scene still gets headings
        ' even if its ID equals the default 0.
        Dim LastChID As Integer
        Dim LastScID As Integer
        Dim bLastChID As Boolean
        Dim bLastScID As Boolean

        For Each CN In CNS
            Dim ThisCH = cProject.ChapterThatOwns(CN.ID)
            If ThisCH.ID <> LastChID Then
                bLastChID = False
                LastChID = ThisCH.ID
            End If
            If LastScID <> CN.ID Then
                bLastScID = False
                LastScID = CN.ID
            End If

            Dim SB1 As New System.Text.StringBuilder
            ' Scenes without active content contribute nothing, not even headings.
            If CN.ActiveContent Then
                Dim Meta = New clsMetadata(CN.Metadata)
                Dim Content As String
                For Each F In Fields
                    Content = ""
                    ' TITLE and SUM always yield a line, even when the value is empty, so either
                    ' one forces the headings to print.
                    If F = "TITLE" Then
                        Content = "TITLE=" & Meta.Title
                    ElseIf F = "SUM" Then
                        Content = "SUM=" & Meta.Sum
                    Else
                        Dim Vals = Meta.GetList(F)
                        For Each V In Vals
                            ' Each value gets its own line: values "Ann" and "Bob" for C give
                            ' "C=Ann" and "C=Bob", and the AppendLine below adds a trailing blank
                            ' line. A field with no values stays empty and writes nothing.
                            Content &= F & "=" & V & vbCrLf
                        Next
                    End If
                    If Content.Length > 0 Then
                        If Not bLastChID Then
                            SB.AppendLine("")
                            SB.AppendLine("")
                            SB.AppendLine("Chapter: " & ThisCH.Title)
                            bLastChID = True
                        End If
                        If Not bLastScID Then
                            SB.AppendLine("")
                            SB.AppendLine("ScID: " & CN.ID)
                            bLastScID = True
                        End If

                        SB.AppendLine(Content)
                    End If
                Next
            End If

        Next

        Return SB.ToString
    End Function

    Private Sub GenerateReport(Preset As ReportPreset, ReportNumber As Integer)
        ' Uses the preset's own field list and ignores the checkboxes.
        Dim Content = BuildMetadata(Preset.Fields)
        WriteAndRun(Content, Preset.Name)
    End Sub

    Private Sub cmdGenerate_Click(sender As Object, e As EventArgs) Handles cmdGenerate.Click
        Dim SelFields = GetSelectedFields()
        ' With no ticked fields the report would hold only the header, so the user is stopped
        ' here.
        If SelFields.Length = 0 Then
            cLang.TransMsgBox("Please select at least one metadata field.")
            Return
        End If
        Dim Content = BuildMetadata(SelFields)
        ' The file is named after the combo text, so a hand-edited selection shares its file name
        ' with the selected preset's report.
        WriteAndRun(Content, cboReport.Text)
    End Sub

    Private Sub cmdGenerateAll_Click(sender As Object, e As EventArgs) Handles cmdGenerateAll.Click
        ' Each preset writes its own file, and WriteAndRun opens the folder and the file every
        ' time, so the nine presets open nine files.
        For I = 0 To Presets.Count - 1
            GenerateReport(Presets(I), I + 1)
        Next
    End Sub

    Private Sub cmdSelectAll_Click(sender As Object, e As EventArgs) Handles cmdSelectAll.Click
        For Each Item In pnlFields.Controls
            If TypeOf Item Is CheckBox Then
                CType(Item, CheckBox).Checked = True
            End If
        Next
    End Sub

    Private Sub cmdClearAll_Click(sender As Object, e As EventArgs) Handles cmdClearAll.Click
        For Each Item In pnlFields.Controls
            If TypeOf Item Is CheckBox Then
                CType(Item, CheckBox).Checked = False
            End If
        Next
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' Hiding keeps the instance, its project and the preset list for reuse; Load does not run
        ' again when the form is shown again.
        Hide()
    End Sub

    Public Sub FilteredMetadataExport(Instructions As String, FieldNames As String())
        Dim SB As New System.Text.StringBuilder

        Dim CNS = modChapterScenes.GetNarrativeScenesInOrder(cProject)

        SB.AppendLine("SERIES=" & cProject.SeriesName)
        SB.AppendLine("NUMBER=" & cProject.SeriesIndex)
        SB.AppendLine("NOVEL=" & cProject.Title)
        ' Unlike BuildMetadata, codes here are separated by a comma and a space.
        SB.AppendLine("FIELDS=" & Join(FieldNames, ", "))
        SB.AppendLine(modMetadata.BuildCanonicalRows(cProject))
        SB.AppendLine()
        SB.AppendLine("Scenes are presented in the same order as they appear in the finished " &
                      "novel. The ScID value is not relevant to sort order.")
        SB.AppendLine()

        For Each CN In CNS
            ' Scenes flagged ExportCondSpecific are skipped. ActiveContent is not checked here.
            If Not CN.ExportCondSpecific Then
                Dim Meta = New clsMetadata(CN.Metadata)
                Dim Content As String
                For Each F In FieldNames
                    Content = ""
                    If F = "TITLE" Then
                        ' Title and summary are written bare, without a key, and are skipped when
                        ' empty.
                        Content = Meta.Title
                    ElseIf F = "SUM" Then
                        Content = Meta.Sum
                    Else
                        Dim Vals = Meta.GetList(F)
                        For Each V In Vals
                            ' Every list value repeats the ChID/ScID line and is followed by a
                            ' blank line, so each entry stands alone.
                            SB.AppendLine("ChID: " & cProject.ChapterThatOwns(CN.ID).ID &
                                          " ScID: " & CN.ID)
                            SB.AppendLine(F & "=" & V)
                            SB.AppendLine()
                        Next
                    End If
                    If Content.Length > 0 Then
                        SB.AppendLine("ChID: " & cProject.ChapterThatOwns(CN.ID).ID &
                                      " ScID: " & CN.ID)
                        SB.AppendLine(Content)
                        SB.AppendLine()
                    End If
                Next
            End If
        Next
        ' The output file takes the current combo text as its name suffix.
        WriteAndRun(SB.ToString, cboReport.Text)
    End Sub


    Private Sub WriteAndRun(str As String, Title As String)
        ' The path is the export folder plus the project title with illegal characters removed, an
        ' underscore and the title, e.g. "MyNovel_Plot.txt".
        Dim OutPath = IO.Path.Combine(cProject.ExportFolder,
                                      cFile.RemoveIllegalChars(cProject.Title) & "_" & Title & ".txt")
        cFile.WriteUnicodeForced(OutPath, str)
        ' The containing folder is opened first, then the report itself.
        cFile.RunFile(cFile.PathOnly(OutPath))
        cFile.RunFile(OutPath)
    End Sub

End Class
