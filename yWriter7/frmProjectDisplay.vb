' Lists a project's active chapters, each followed by its scenes, as rows in a grid, with the
' window captioned by the project title and file path. Either DataToForm overload sets the project
' and fills the rows, and the Load handler later sets up the grid's options and header and reads
' the project title, so DataToForm must be called before the form is shown.
Imports LibYW7

Public Class frmProjectDisplay
    ''' <summary>
    ''' Shared project that the DataToForm overloads set and that FillList and the Load handler
    ''' read.
    ''' </summary>
    Dim P As clsProject

    Public Sub DataToForm(ByVal Filename As String)
        P = New clsProject
        ' If loading fails, an exception is raised instead of showing an empty list.
        If P.StealthLoadProject(Filename) Then
            FillList()
        Else
            Throw New Exception("Could Not load project")
        End If
    End Sub
    Public Sub DataToForm(ByVal Project As clsProject)
        P = Project
        FillList()
    End Sub
    Private Sub FillList()
        Me.Text = P.Title & " (" & P.FileWithPath & ")"
        Try
            For Each ch As clsChapter In P.Chapters
                ' Chapters without ActiveContent are skipped together with all of their scenes.
                If ch.ActiveContent Then
                    Dim row As New LibLorbetoControls.CustomControls.clsRow(CStr(ch.ID))
                    row.ImageKey = "icoChapter"
                    row.Cells.Add(New LibLorbetoControls.CustomControls.clsCell("Ch"))
                    row.Cells.Add(New LibLorbetoControls.CustomControls.clsCell(ch.Title))
                    Me.SjList1.AddRow(row)
                    ' Scene rows follow each chapter row in the chapter's SceneIDs order, and each
                    ' scene is resolved through P.SceneByID.
                    For Each sceneID As Integer In ch.SceneIDs
                        Dim sc As clsScene = P.SceneByID(sceneID)
                        row = New LibLorbetoControls.CustomControls.clsRow(CStr(sc.ID))
                        row.ImageKey = "icoScene"
                        row.Cells.Add(New LibLorbetoControls.CustomControls.clsCell("Sc"))
                        row.Cells.Add(New LibLorbetoControls.CustomControls.clsCell(sc.Title))
                        Me.SjList1.AddRow(row)
                    Next
                End If
            Next
            Me.SjList1.DrawGrid()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub frmProjectDisplay_Load(sender As Object, e As EventArgs) Handles Me.Load
        LibLorbetoWin.Globals.modGlobals.StandardFormSetup(Me)
        Me.SjList1.Font = LibLorbetoWin.Globals.modGlobals.cUIFont.UIFont
        ' Sorting is turned off, since sorting would break the chapter-then-scenes row order that
        ' FillList builds.
        Me.SjList1.AllowUserSorting = False
        Me.SjList1.AllowMultiSelect = True
        Me.SjList1.AutoColumnWidths = True
        Me.SjList1.Title = P.Title

        Dim hRow As New LibLorbetoControls.CustomControls.clsRow
        hRow.AddCell("ID", LibLorbetoControls.CustomControls.modGridGlobals.CellAlignment.HorizontalCenter)
        hRow.AddCell("Type", LibLorbetoControls.CustomControls.modGridGlobals.CellAlignment.HorizontalLeft)
        hRow.AddCell("Title", LibLorbetoControls.CustomControls.modGridGlobals.CellAlignment.HorizontalCenter)
        Me.SjList1.SetHeader(hRow)

        Me.SjList1.DrawGrid()
    End Sub


    Private Sub frmProjectDisplay_Load_1(sender As Object, e As EventArgs)

    End Sub
End Class
