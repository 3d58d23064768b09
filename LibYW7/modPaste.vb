Imports LibLorbeto
Imports LibLorbeto.Globals

''' <summary>
''' Pastes records copied by modPackage.Copy (from this or another project) as new records.
''' </summary>
Public Module modPaste

    ''' <summary>
    ''' What a package holds: "chapter", "scene", "note", "character", "item", "location", or
    ''' "unknown". A chapter or scene package also holds the records its scenes use.
    ''' </summary>
    Public Function GetPasteType(P As clsProject, PasteText As String) As String
        If PasteText.Contains("<CHAPTERS>") Then Return "chapter"
        If PasteText.Contains("<SCENES>") Then Return "scene"
        If PasteText.Contains("<PROJECTNOTES>") Then Return "note"
        If PasteText.Contains("<CHARACTERS>") Then Return "character"
        If PasteText.Contains("<ITEMS>") Then Return "item"
        If PasteText.Contains("<LOCATIONS>") Then Return "location"
        Return "unknown"
    End Function

    ''' <summary>
    ''' Adds each record of the kind ToWhat found in the package, under a new ID. False when the
    ''' package holds no such records or one cannot be added.
    ''' </summary>
    Public Function Paste(P As clsProject, ToWhat As eRecord, PasteText As String) As Boolean
        Try
            Dim Pasted As Integer = 0
            Select Case ToWhat
                Case eRecord.eCharacter
                    For Each Xml As String In Records(PasteText, "CHARACTERS", clsCharacter.CloseTag)
                        Dim C As New clsCharacter
                        If Not C.CreateFromXML(Xml) Then Return False
                        C.ID = 0
                        If Not P.AddChar(C) Then Return False
                        Pasted += 1
                    Next
                Case eRecord.eItem
                    For Each Xml As String In Records(PasteText, "ITEMS", clsItem.CloseTag)
                        Dim I As New clsItem
                        If Not I.CreateFromXML(Xml) Then Return False
                        I.ID = 0
                        If Not P.AddItem(I) Then Return False
                        Pasted += 1
                    Next
                Case eRecord.eLocation
                    For Each Xml As String In Records(PasteText, "LOCATIONS", clsLocation.CloseTag)
                        Dim L As New clsLocation
                        If Not L.CreateFromXML(Xml) Then Return False
                        L.ID = 0
                        If Not P.AddLocation(L) Then Return False
                        Pasted += 1
                    Next
                Case eRecord.eNote
                    For Each Xml As String In Records(PasteText, "PROJECTNOTES", clsNote.CloseTag)
                        Dim N As New clsNote
                        If Not N.CreateFromXML(Xml) Then Return False
                        N.ID = 0
                        If Not P.AddNote(N) Then Return False
                        Pasted += 1
                    Next
            End Select
            Return Pasted > 0
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Pastes scenes copied from another project (a FILENAME line, then modPackage.PackageScenes)
    ''' at the end of chapter ChID, with the characters, items and locations they use. With
    ''' MergeRecords a used record whose title is already in this project is taken for that one.
    ''' </summary>
    Public Sub PasteScenes(P As clsProject, ChID As Integer, Data As String, MergeRecords As Boolean)
        Dim IDs As Dictionary(Of String, Integer) = PasteUsedRecords(P, Data, MergeRecords)
        For Each Sc As clsScene In PastedScenes(P, Data, IDs).Values
            P.AddSceneToProjectAndChapter(Sc, ChID)
        Next
    End Sub

    ''' <summary>
    ''' Pastes chapters copied from another project (a FILENAME line, then
    ''' modPackage.PackageChapters) after the last chapter, each with its scenes in their order.
    ''' </summary>
    Public Sub PasteChapters(P As clsProject, Data As String, MergeRecords As Boolean)
        Dim IDs As Dictionary(Of String, Integer) = PasteUsedRecords(P, Data, MergeRecords)
        Dim Scenes As Dictionary(Of Integer, clsScene) = PastedScenes(P, Data, IDs)
        For Each Xml As String In Records(Data, "CHAPTERS", clsChapter.CloseTag)
            Dim Ch As New clsChapter
            If Not Ch.CreateFromXML(Xml) Then Continue For
            Dim OldScIDs As New List(Of Integer)(Ch.SceneIDs)
            Ch.ClearScenes()
            Ch.ID = 0
            Ch.SortOrder = P.ChapterCount + 1
            If Not P.AddChapter(Ch) Then Continue For
            For Each OldID As Integer In OldScIDs
                If Scenes.ContainsKey(OldID) Then P.AddSceneToProjectAndChapter(Scenes(OldID), Ch.ID)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Adds the package's characters, items and locations (or, merging, finds them by title) and
    ''' returns their new IDs by kind and old ID, e.g. "C5" for character 5.
    ''' </summary>
    Private Function PasteUsedRecords(P As clsProject, Data As String, MergeRecords As Boolean) As Dictionary(Of String, Integer)
        Dim IDs As New Dictionary(Of String, Integer)
        For Each Xml As String In Records(Data, "CHARACTERS", clsCharacter.CloseTag)
            Dim C As New clsCharacter
            C.CreateFromXML(Xml)
            Dim OldID As Integer = C.ID
            Dim Same As clsCharacter = P.Chars.colObjects.FirstOrDefault(Function(E) MergeRecords AndAlso E.Title = C.Title)
            If Same Is Nothing Then
                C.ID = 0
                P.AddChar(C)
                Same = C
            End If
            IDs("C" & OldID) = Same.ID
        Next
        For Each Xml As String In Records(Data, "ITEMS", clsItem.CloseTag)
            Dim I As New clsItem
            I.CreateFromXML(Xml)
            Dim OldID As Integer = I.ID
            Dim Same As clsItem = P.Items.colObjects.FirstOrDefault(Function(E) MergeRecords AndAlso E.Title = I.Title)
            If Same Is Nothing Then
                I.ID = 0
                P.AddItem(I)
                Same = I
            End If
            IDs("I" & OldID) = Same.ID
        Next
        For Each Xml As String In Records(Data, "LOCATIONS", clsLocation.CloseTag)
            Dim L As New clsLocation
            L.CreateFromXML(Xml)
            Dim OldID As Integer = L.ID
            Dim Same As clsLocation = P.Locations.colObjects.FirstOrDefault(Function(E) MergeRecords AndAlso E.Title = L.Title)
            If Same Is Nothing Then
                L.ID = 0
                P.AddLocation(L)
                Same = L
            End If
            IDs("L" & OldID) = Same.ID
        Next
        Return IDs
    End Function

    ''' <summary>
    ''' The package's scenes by their old ID, not yet in the project, with new IDs to come and
    ''' their characters (viewpoint first, as before), items and locations under their new IDs.
    ''' </summary>
    Private Function PastedScenes(P As clsProject, Data As String, IDs As Dictionary(Of String, Integer)) As Dictionary(Of Integer, clsScene)
        Dim Scenes As New Dictionary(Of Integer, clsScene)
        For Each Xml As String In Records(Data, "SCENES", clsScene.CloseTag)
            Dim Sc As New clsScene
            If Not Sc.CreateFromXML(Xml, P.LoadedProjectVersion) Then Continue For
            Remap(Sc.CharIDs, "C", IDs)
            Remap(Sc.ItemIDs, "I", IDs)
            Remap(Sc.LocIDs, "L", IDs)
            Scenes(Sc.ID) = Sc
            Sc.ID = 0
        Next
        Return Scenes
    End Function

    Private Sub Remap(col As clsCollection(Of Integer), Kind As String, IDs As Dictionary(Of String, Integer))
        Dim Old As New List(Of Integer)(col)
        col.Clear()
        For Each ID As Integer In Old
            If IDs.ContainsKey(Kind & ID) Then col.Add(IDs(Kind & ID), CStr(IDs(Kind & ID)))
        Next
    End Sub

    ''' <summary>
    ''' The XML of each record in the package's list block, e.g. each CHARACTER of CHARACTERS.
    ''' </summary>
    Private Function Records(PasteText As String, ListTag As String, RecordCloseTag As String) As List(Of String)
        Dim lst As New List(Of String)
        Dim Items() As String = Nothing
        If cXML.ExtractXMLArray(PasteText, "<" & ListTag & ">", "</" & ListTag & ">", RecordCloseTag, Items) Then
            For Each Xml As String In Items
                If Xml.Contains(RecordCloseTag.Replace("/", "")) Then lst.Add(Xml)
            Next
        End If
        Return lst
    End Function
End Module
