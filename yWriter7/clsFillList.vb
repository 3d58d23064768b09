Imports LibLorbeto.XMLClasses
Imports LibLorbetoControls.CustomControls
Imports LibYW7

''' <summary>
''' Fills the character, location and item lists (SJList): one row per record, with the record ID
''' as the row's Key and Tag, its title, then (characters) the full name, and the AKA names.
''' </summary>
Public Class clsFillList

    ''' <summary>
    ''' Groups the many eRecord values into the three lists this class can fill.
    ''' </summary>
    Private Enum ListKind
        Characters
        Locations
        Items
    End Enum

    ''' <summary>
    ''' Characters and locations are matched by four eRecord values each; every other value,
    ''' including unrelated ones, falls through to Items.
    ''' </summary>
    Private Function KindOf(What As eRecord) As ListKind
        Select Case What
            Case eRecord.Character, eRecord.Characters, eRecord.Chars, eRecord.Charlist
                Return ListKind.Characters
            Case eRecord.Location, eRecord.Locations, eRecord.Loc, eRecord.Locationlist
                Return ListKind.Locations
            Case Else
                Return ListKind.Items
        End Select
    End Function

    ''' <summary>
    ''' Every character, location or item of the project, except those marked Invisible.
    ''' OnlyMajor leaves out minor characters; MarkViewpoints gives viewpoint characters their own
    ''' icon; Redraw draws the list when done.
    ''' </summary>
    Public Sub FillAll(P As clsProject, What As eRecord, List As SJList, Optional OnlyMajor As Boolean = False, Optional MarkViewpoints As Boolean = False, Optional Redraw As Boolean = True)
        ' Only the IDs are gathered here, and FillRows builds the rows, so FillAll and FillPresent
        ' differ only in which IDs they pass. Invisible records are dropped in FillRows, not here.
        Dim IDs As New List(Of Integer)
        Select Case KindOf(What)
            Case ListKind.Characters
                For Each Ch As clsCharacter In P.Chars
                    ' With OnlyMajor False, every character is kept.
                    If Not OnlyMajor OrElse Ch.Major Then IDs.Add(Ch.ID)
                Next
            Case ListKind.Locations
                For Each Loc As clsLocation In P.Locations
                    IDs.Add(Loc.ID)
                Next
            Case ListKind.Items
                For Each Itm As clsItem In P.Items
                    IDs.Add(Itm.ID)
                Next
        End Select
        FillRows(P, KindOf(What), IDs, List, MarkViewpoints, Redraw)
    End Sub

    ''' <summary>
    ''' The characters, locations or items present in scene ScID.
    ''' </summary>
    Public Sub FillPresent(P As clsProject, What As eRecord, ScID As Integer, List As SJList, Optional OnlyMajor As Boolean = False, Optional MarkViewpoints As Boolean = False, Optional Redraw As Boolean = True)
        Dim IDs As New List(Of Integer)
        Dim Sc As clsScene = P.SceneByID(ScID)
        ' A scene ID that finds no scene leaves IDs empty, so FillRows clears the list and adds no
        ' rows.
        If Sc IsNot Nothing Then
            Select Case KindOf(What)
                Case ListKind.Characters
                    For Each ID As Integer In Sc.CharIDs
                        ' Unlike locations and items, scene characters are looked up in the
                        ' project here so the Major filter can apply.
                        If Not OnlyMajor OrElse P.CharByID(ID).Major Then IDs.Add(ID)
                    Next
                Case ListKind.Locations
                    For Each ID As Integer In Sc.LocIDs
                        IDs.Add(ID)
                    Next
                Case ListKind.Items
                    For Each ID As Integer In Sc.ItemIDs
                        IDs.Add(ID)
                    Next
            End Select
        End If
        FillRows(P, KindOf(What), IDs, List, MarkViewpoints, Redraw)
    End Sub

    Private Sub FillRows(P As clsProject, Kind As ListKind, IDs As List(Of Integer), List As SJList, MarkViewpoints As Boolean, Redraw As Boolean)
        ' BeginUpdate and EndUpdate bracket the clear and all additions.
        List.BeginUpdate()
        List.Items.Clear()
        For Each ID As Integer In IDs
            Dim Rec As clsBase
            Dim IconName As String
            Select Case Kind
                Case ListKind.Characters
                    Rec = P.CharByID(ID)
                    ' The viewpoint icon needs both MarkViewpoints and a VPUsedCount above zero;
                    ' otherwise the character gets the secondary icon.
                    IconName = If(MarkViewpoints AndAlso modViewpoints.VPUsedCount(P, ID) > 0, "New_ico_Char_VP_Sml", "New_ico_Char_Secondary_Sml")
                Case ListKind.Locations
                    Rec = P.LocationByID(ID)
                    IconName = "New_ico_Location_Sml"
                Case Else
                    Rec = P.ItemByID(ID)
                    IconName = "New_ico_Item_Sml"
            End Select
            ' IDs with no record, or with an Invisible one, get no row, so the list can hold fewer
            ' rows than IDs.
            If Rec Is Nothing OrElse Rec.Invisible Then Continue For
            Dim Row As clsRow = List.Add(ID.ToString, Rec.Title)
            ' The Tag repeats the Key, and RemoveSelectionsFromScene reads it back with CInt.
            Row.Tag = ID.ToString
            ' Character rows therefore carry AKA in the third cell, while location and item rows
            ' carry it in the second.
            If Kind = ListKind.Characters Then Row.AddCell(CType(Rec, clsCharacter).FullName)
            Row.AddCell(Rec.AKA)
            ' Pads each row to the header width. For example, a location row has two cells, so a
            ' four-column header adds two empty cells; rows already that wide get none.
            Do While Row.Cells.Count < List.Header.Count
                Row.AddCell("")
            Loop
            Row.Cells(0).IconName = IconName
        Next
        List.EndUpdate()
        ' With Redraw False the rows are added but the grid is not drawn here.
        If Redraw Then List.DrawGrid()
    End Sub

End Class
