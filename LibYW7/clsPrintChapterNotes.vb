Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

''' <summary>
''' Lists each picked chapter's title with its description.
''' </summary>
Public Class clsPrintChapterNotes
    Implements IReport

    Private cProject As clsProject
    Public Property ReportName As String = "yWriter Report" Implements IReport.ReportName
    Public Event PrintProgress As IReport.PrintProgressEventHandler Implements IReport.PrintProgress


    ''' <summary>
    ''' The default report name is replaced with one built from the project title.
    ''' </summary>
    Public Sub New(ProjectClass As clsProject)
        cProject = ProjectClass
        ReportName = "Chapter Notes from " & cProject.Title
    End Sub

    ''' <summary>
    ''' Print reads ReportFile and the picked chapter IDs from cOpts. It builds a single table cell
    ''' that holds each chapter's title and description in the order of the picks, then writes and
    ''' shows the file.
    ''' </summary>
    Public Sub Print(cOpts As clsPickOpts) Implements IReport.Print
        Dim strFile As String
        Dim colIDs As clsCollection(Of Integer)
        Dim strText As String
        Dim blnPrinted As Boolean
        Dim cChapter As clsChapter
        Dim cReport As clsReport

        Try
            ' An empty ReportFile is logged and thrown before any report is built.
            If cOpts.ReportFile.Length = 0 Then
                cLog.Add("Report filename not specified in " & System.Reflection.MethodBase.GetCurrentMethod().Name)
                Throw New Exception("Report filename not specified in " & System.Reflection.MethodBase.GetCurrentMethod().Name)
            End If
            strFile = cOpts.ReportFile
            colIDs = cOpts.colPickedChIDs


            ' ***** Print as HTML *****
            If cProject.ChapterCount = 0 Then Exit Sub

            ' The busy cursor is set only after both early exits, so those paths leave the cursor
            ' unchanged.
            BusyMouse()
            cReport = New clsReport(ReportName)

            cReport.AddTitle()
            cReport.AddBR(2)

            cReport.OpenTable("cellpadding=5")
            cReport.OpenRow("")
            cReport.OpenCell("")
            ' Every picked chapter is printed. A blank description becomes "No description", so
            ' blnPrinted is set whenever any ID was picked.
            For Each intChapterID As Integer In colIDs
                cChapter = cProject.Chapters.ChapterByID(intChapterID)
                ' Trimming makes a whitespace-only description count as blank, so "  " prints as
                ' "No description".
                strText = cChapter.DescText.Trim
                If strText = "" Then
                    strText = "No description"
                End If
                ' The chapter title is trimmed and bolded and sits on its own line, with two
                ' breaks after the description separating chapters.
                cReport.AddText("<B>" & cChapter.Title.Trim & "</B>", True)
                cReport.AddBR(1)
                cReport.AddText(strText, True)
                cReport.AddBR(2)
                blnPrinted = True
            Next
            cReport.CloseCell()
            cReport.CloseRow()
            cReport.CloseTable()

            cReport.AddFooter(App.Title)
            ' With no picked chapters, no file is created and the exception is thrown instead.
            If blnPrinted Then
                cReport.CreateAndShow(strFile)
                RaiseEvent PrintProgress("Printing Complete")
            Else
                ' The cursor is restored before this throw because the catch below only rethrows.
                NormalMouse()
                Throw New Exception("There are no chapter notes to print")
            End If

            NormalMouse()

        Catch ex As Exception
            ' The missing-filename and no-notes exceptions both reach the caller through this
            ' rethrow.
            Throw ex
        End Try
    End Sub

End Class
