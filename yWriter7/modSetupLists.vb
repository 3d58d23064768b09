' Configures SJList controls for the chapter, scene and project panels. Each public routine
' applies the shared base setup, sets sorting, selection and column-width behaviour, builds a
' header row and passes it to SetHeader, and then draws the grid if asked. The selected and
' all-entity routines go through SetupContainsAndAllList and then append columns to list.Header
' after the header is set. Item and location lists share one layout.
Imports LibLorbetoControls.CustomControls
Imports LibLorbetoWin.Globals

Public Module modSetupLists

    ''' <summary>
    ''' Every setup path runs this first, directly or through a helper, so icons, fill docking and
    ''' the shared UI font are in place before headers are built.
    ''' </summary>
    Private Sub BasicListSetup(List As SJList)
        List.IconResource = My.Resources.Resources.ResourceManager
        List.Dock = DockStyle.Fill
        List.Font = cUIFont.UIFont
    End Sub
    Public Sub SetupChapterList(list As SJList, DrawGrid As Boolean)
        BasicListSetup(list)
        list.AllowUserSorting = False
        list.AllowMultiSelect = True
        list.AutoColumnWidths = True
        list.Title = "Chapters"
        Dim Header As New clsRow

        ' Rows added to this list should follow the same five-column order: Title, W, S, P, Desc.
        Header.AddCell("Title", CellAlignment.Left)
        Header.AddCell("W", CellAlignment.Right)
        Header.AddCell("S", CellAlignment.Right)
        Header.AddCell("P", CellAlignment.Right)
        Header.AddCell("Desc", CellAlignment.Left)

        ' The header is complete before SetHeader is called, and the grid is drawn only
        ' afterwards, so the drawing uses these columns.
        list.SetHeader(Header)
        If DrawGrid Then list.DrawGrid()
    End Sub

    Public Sub SetupSceneList(list As SJList, DrawGrid As Boolean)
        BasicListSetup(list)
        list.AllowUserSorting = False
        list.AllowMultiSelect = True
        list.AutoColumnWidths = True
        list.Title = "Scenes"

        Dim Header As New clsRow

        ' Twelve columns; the numeric ones, Words and ID, are right-aligned.
        Header.AddCell("Viewpoint", CellAlignment.Left)

        Header.AddCell("Words", CellAlignment.Right)
        Header.AddCell("Title", CellAlignment.Left)
        Header.AddCell("Status", CellAlignment.Left)
        Header.AddCell("AR", CellAlignment.Left)
        Header.AddCell("Tags", CellAlignment.Left)
        Header.AddCell("Letters", CellAlignment.Left)
        Header.AddCell("Characters", CellAlignment.Left)
        Header.AddCell("Locations", CellAlignment.Left)
        Header.AddCell("Items", CellAlignment.Left)
        Header.AddCell("Date/Time", CellAlignment.Left)
        Header.AddCell("ID", CellAlignment.Right)

        list.SetHeader(Header)
        If DrawGrid Then list.DrawGrid()
    End Sub

    Public Sub SetupSceneContainsItemsList(list As SJList, DrawGrid As Boolean)
        ' The title is set before the helper runs; the helper never touches Title, so the value
        ' stays.
        list.Title = "Selected Items"
        ' The order matters: the helper sets the header, and then AKA is appended to list.Header,
        ' so AKA lands after "In this scene". With DrawGrid set to True, the grid is drawn twice,
        ' first by the helper without AKA and then here with it.
        SetupContainsAndAllList(list, "In this scene", DrawGrid)
        list.Header.AddCell("AKA", CellAlignment.Left, 200)
        If DrawGrid Then list.DrawGrid()
    End Sub

    Public Sub SetupSceneContainsLocList(list As SJList, DrawGrid As Boolean)
        list.Title = "Selected Locations"
        SetupContainsAndAllList(list, "In this scene", DrawGrid)
        list.Header.AddCell("AKA", CellAlignment.Left, 200)
        If DrawGrid Then list.DrawGrid()
    End Sub

    Public Sub SetupSceneContainsCharList(list As SJList, DrawGrid As Boolean)
        list.Title = "Selected Characters"
        SetupContainsAndAllList(list, "In this scene", DrawGrid)
        ' Two columns are appended after the helper's column, giving three in total (In this
        ' scene, Full Name, AKA), each 200 wide.
        list.Header.AddCell("Full Name", CellAlignment.Left, 200)
        list.Header.AddCell("AKA", CellAlignment.Left, 200)

        If DrawGrid Then list.DrawGrid()
    End Sub

    Public Sub SetupAllItemsList(list As SJList, DrawGrid As Boolean)
        list.Title = "All Items"
        ' Same shape as the scene-contents lists, except that the first column's caption repeats
        ' the list's own title.
        SetupContainsAndAllList(list, "All Items", DrawGrid)

        list.Header.AddCell("AKA", CellAlignment.Left, 200)
        If DrawGrid Then list.DrawGrid()
    End Sub

    Public Sub SetupAllLocList(list As SJList, DrawGrid As Boolean)
        list.Title = "All Locations"
        SetupContainsAndAllList(list, "All Locations", DrawGrid)
        list.Header.AddCell("AKA", CellAlignment.Left, 200)
        If DrawGrid Then list.DrawGrid()
    End Sub

    Public Sub SetupAllCharList(list As SJList, DrawGrid As Boolean)
        list.Title = "All Characters"
        SetupContainsAndAllList(list, "All Characters", DrawGrid)
        list.Header.AddCell("Full Name", CellAlignment.Left, 200)
        list.Header.AddCell("AKA", CellAlignment.Left, 200)
        If DrawGrid Then list.DrawGrid()
    End Sub


    ''' <summary>
    ''' AutoColumnWidths is not set here, so whatever value the list already holds is kept.
    ''' </summary>
    Private Sub SetupContainsAndAllList(List As SJList, HeaderTitle As String, DrawGrid As Boolean)
        BasicListSetup(List)
        List.AllowUserSorting = False
        List.AllowMultiSelect = True
        Dim Header As New clsRow
        ' The caption is the only thing that differs between callers. Its width of 200 matches the
        ' columns the callers append.
        Header.AddCell(HeaderTitle, CellAlignment.Left, 200)

        List.SetHeader(Header)
        If DrawGrid Then List.DrawGrid()
    End Sub


    ''' <summary>
    ''' This is the only list that sets AllowDrop to True. Auto widths are turned off so the single
    ''' fixed 450-wide Notes column is used.
    ''' </summary>
    Public Sub SetupProjectNotes(List As SJList, DrawGrid As Boolean)
        BasicListSetup(List)
        List.AllowUserSorting = True
        List.AllowDrop = True
        List.Title = "Project Notes"
        Dim ResultHeader As New clsRow

        List.AutoColumnWidths = False
        ResultHeader.AddCell("Notes", CellAlignment.Left, 450)

        List.SetHeader(ResultHeader)
        If DrawGrid Then List.DrawGrid()
    End Sub

    Public Sub SetupProjectChars(List As SJList, DrawGrid As Boolean)
        BasicListSetup(List)
        List.Title = "Project Characters"
        List.AllowUserSorting = True
        List.AllowDrop = False
        Dim Header As New clsRow

        ' Fixed widths of 120+200+300+100+100+100+70+100 give a total header width of 1090.
        List.AutoColumnWidths = False
        Header.AddCell("Short Name", CellAlignment.Left, 120)
        Header.AddCell("Name", CellAlignment.Left, 200)
        Header.AddCell("Alternate", CellAlignment.Left, 300)
        Header.AddCell("VP Scenes", CellAlignment.Right, 100)
        Header.AddCell("Scenes", CellAlignment.Right, 100)
        Header.AddCell("Words", CellAlignment.Right, 100)
        Header.AddCell("VP (Unused)", CellAlignment.Right, 70)
        Header.AddCell("Tags", CellAlignment.Right, 100)

        List.SetHeader(Header)
        If DrawGrid Then List.DrawGrid()
    End Sub

    ''' <summary>
    ''' Items and locations both delegate to one layout, so a change in SetupLocAndItemsList alters
    ''' both lists.
    ''' </summary>
    Public Sub SetupItemList(List As SJList, DrawGrid As Boolean)
        SetupLocAndItemsList(List, DrawGrid)
    End Sub

    Public Sub SetupLocList(List As SJList, DrawGrid As Boolean)
        SetupLocAndItemsList(List, DrawGrid)
    End Sub

    ''' <summary>
    ''' Four fixed columns, 150+100+300+100, give a total width of 650. Sorting is on and dropping
    ''' is off.
    ''' </summary>
    Private Sub SetupLocAndItemsList(List As SJList, DrawGrid As Boolean)
        BasicListSetup(List)
        List.AllowUserSorting = True
        List.AllowDrop = False
        Dim Header As New clsRow

        List.AutoColumnWidths = False
        Header.AddCell("Title", CellAlignment.Left, 150)
        Header.AddCell("Scenes", CellAlignment.Right, 100)
        Header.AddCell("Description", CellAlignment.Left, 300)
        Header.AddCell("Tags", CellAlignment.Right, 100)

        List.SetHeader(Header)
        If DrawGrid Then List.DrawGrid()
    End Sub

End Module
