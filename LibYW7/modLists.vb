Public Module modLists

    ''' <summary>
    ''' lists all the characters that occur in one scene
    ''' </summary>
    ''' <returns>a string which contains the different characters on one scene.</returns>
    Public Function CharacterList(P As clsProject, ScID As Integer, Separator As String) As String
        ' Entries are 1-based. The separator goes only between titles, so three characters with ",
        ' " give "A, B, C".
        Dim sReturn As String = ""

        Try
            sReturn = ""
            Dim S As clsScene = P.SceneByID(ScID)

            ' A scene with no characters gives an empty string.
            If S.CharCount = 0 Then Return sReturn

            For iC As Integer = 1 To S.CharCount - 1
                sReturn = sReturn & P.CharByID(S.CharID(iC)).Title & Separator
            Next

            sReturn = sReturn & P.CharByID(S.CharID(S.CharCount)).Title

        Catch ex As Exception
            Throw ex
        End Try

        Return sReturn
    End Function

    ''' <summary>
    ''' lists all the item which occur in one scene
    ''' </summary>
    ''' <returns> list which contains the items of one scene.</returns>
    Public Function ItemList(P As clsProject, ScID As Integer, Separator As String) As String

        Try
            ItemList = ""

            Dim S As clsScene = P.SceneByID(ScID)

            ' Exit Function returns the empty string set above when the scene has no items.
            If S.ItemCount = 0 Then Exit Function

            ' All but the last item get a trailing separator, and the last is appended without
            ' one.
            For iC As Integer = 1 To S.ItemCount - 1
                ItemList = ItemList & P.ItemByID(S.ItemID(iC)).Title & Separator
            Next
            ItemList = ItemList & P.ItemByID(S.ItemID(S.ItemCount)).Title

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' lists all the locations which occur in one scene
    ''' </summary>
    ''' <returns>list which contains the locations of one scene.</returns>
    Public Function LocationList(P As clsProject, ScID As Integer, Separator As String) As String

        Try
            LocationList = ""

            Dim S As clsScene = P.SceneByID(ScID)

            ' Exit Function returns the empty string set above when the scene has no locations.
            If S.LocationCount = 0 Then Exit Function

            For iC As Integer = 1 To S.LocationCount - 1
                LocationList = LocationList & P.LocationByID(S.LocationID(iC)).Title & Separator
            Next
            LocationList = LocationList & P.LocationByID(S.LocationID(S.LocationCount)).Title

        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Module
