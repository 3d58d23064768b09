' Builds XML text that bundles chosen project records, selected by ID, for copying from one
' project to another. Copy picks a packager by record kind. Chapter packaging gathers each
' chapter's scene IDs and packages those scenes first. Scene packaging collects the distinct
' character, item and location IDs the scenes use and writes those sections ahead of its own. A
' chapter package therefore runs locations, items, characters, scenes, then chapters, and each
' packager rethrows any exception to its caller.
Imports LibLorbeto
Public Module modPackage
#Region "Create Package"
    'Copy data from one project to another
    Public Function Copy(P As clsProject, Type As eRecord, colIDs As clsCollection(Of Integer)) As String
        ' Each kind goes to the packager of the same name; any other kind yields an empty string
        ' rather than an error.
        Select Case Type
            Case eRecord.eCharacter
                Return PackageChars(P, colIDs)
            Case eRecord.eItem
                Return PackageItems(P, colIDs)
            Case eRecord.eLocation
                Return PackageLocations(P, colIDs)
            Case eRecord.eNote
                Return PackageNotes(P, colIDs)
            Case eRecord.eScene
                Return PackageScenes(P, colIDs)
            Case eRecord.eChapter
                Return PackageChapters(P, colIDs)
            Case Else
                Return ""
        End Select

    End Function
    Public Function PackageChapters(P As clsProject, colChIDs As clsCollection(Of Integer)) As String
        Dim sb As New Text.StringBuilder
        Dim sbCh As New Text.StringBuilder
        Dim Ch As clsChapter
        ' Scene IDs are added without a key, in chapter order and then in each chapter's scene
        ' order.
        Dim colScenes As New clsCollection(Of Integer)
        Try
            sbCh.AppendLine("<CHAPTERS>")
            For Each intID In colChIDs
                Ch = P.ChapterByID(intID)
                Ch.DataAsXML
                ' Scenes are counted from 1 to SceneCount, and the chapter's default member, given
                ' a 1-based position, supplies the scene ID.
                For intScCount As Integer = 1 To Ch.SceneCount
                    colScenes.Add(Ch(intScCount))
                Next
                sbCh.AppendLine(Ch.DataAsXML) 'Add ch. data to buffer
            Next
            sbCh.AppendLine("</CHAPTERS>")
            ' The scene package, with its locations, items and characters, goes before the chapter
            ' section, so chapters come last in the result.
            sb.AppendLine(PackageScenes(P, colScenes)) 'Add scene data to stringbuilder
            sb.AppendLine(sbCh.ToString)
            Return sb.ToString
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function PackageScenes(P As clsProject, colScIDs As clsCollection(Of Integer)) As String
        Dim sbSC As New Text.StringBuilder
        Dim sbOUT As New Text.StringBuilder 'Output
        Dim strSC As String = ""
        Dim sc As clsScene
        Dim colChars As New clsCollection(Of Integer)
        Dim colItems As New clsCollection(Of Integer)
        Dim colLocs As New clsCollection(Of Integer)
        Dim intCharID, intLocID, intItemID As Integer
        Try
            sbSC.AppendLine("<SCENES>")
            For Each intID In colScIDs
                sc = P.SceneByID(intID)
                ' Scene XML takes the project's loaded version and path, unlike the other record
                ' kinds, which need no arguments.
                strSC = sc.DataAsXML(P.LoadedProjectVersion, P.ProjectPath)
                ' Positions in a scene's character, item and location lists are 1-based.
                For intCharCount As Integer = 1 To sc.CharCount
                    intCharID = sc.CharIDByIndex(intCharCount)
                    ' The string form of the ID serves as the key, so each character is listed
                    ' once. For example, if two scenes both use character 5, the second finds key
                    ' "5" already present and skips it.
                    If Not colChars.Contains(CStr(intCharID)) Then colChars.Add(intCharID, CStr(intCharID)) 'Create ID list of characters
                Next
                For intItemCount As Integer = 1 To sc.ItemCount
                    intItemID = sc.ItemIDByIndex(intItemCount)
                    If Not colItems.Contains(CStr(intItemID)) Then colItems.Add(intItemID, CStr(intItemID)) 'Create ID list of items
                Next
                For intLocCount As Integer = 1 To sc.LocationCount
                    intLocID = sc.LocationIDByIndex(intLocCount)
                    If Not colLocs.Contains(CStr(intLocID)) Then colLocs.Add(intLocID, CStr(intLocID)) 'Create ID list of locations
                Next
                sbSC.AppendLine(strSC)
            Next
            sbSC.AppendLine("</SCENES>")
            ' Sections are joined in the order locations, items, characters, scenes, each followed
            ' by a line break except the scenes section.
            sbOUT.AppendLine(PackageLocations(P, colLocs))
            sbOUT.AppendLine(PackageItems(P, colItems))
            sbOUT.AppendLine(PackageChars(P, colChars))
            sbOUT.Append(sbSC.ToString)

            Return sbOUT.ToString
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function PackageLocations(P As clsProject, colLocIDs As clsCollection(Of Integer)) As String
        Try
            Dim sb As New Text.StringBuilder
            sb.AppendLine("<LOCATIONS>")
            For Each intID In colLocIDs
                ' Every listed ID is looked up with no filtering, in the order it was collected.
                sb.AppendLine(P.LocationByID(intID).DataAsXML)
            Next
            sb.AppendLine("</LOCATIONS>")
            Return sb.ToString
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function PackageItems(P As clsProject, colItemIDs As clsCollection(Of Integer)) As String
        Try
            Dim sb As New Text.StringBuilder
            sb.AppendLine("<ITEMS>")
            For Each intID In colItemIDs
                sb.AppendLine(P.ItemByID(intID).DataAsXML)
            Next
            sb.AppendLine("</ITEMS>")
            Return sb.ToString
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function PackageChars(P As clsProject, colCharIDs As clsCollection(Of Integer)) As String
        Try
            Dim sb As New Text.StringBuilder
            sb.AppendLine("<CHARACTERS>")
            For Each intID In colCharIDs
                ' Only character IDs above zero are written, so zero or negative IDs collected
                ' from scenes produce no entry.
                If intID > 0 Then sb.AppendLine(P.CharByID(intID).DataAsXML)
            Next
            sb.AppendLine("</CHARACTERS>")
            Return sb.ToString
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function PackageNotes(P As clsProject, colIDs As clsCollection(Of Integer)) As String
        Try
            Dim sb As New Text.StringBuilder
            ' Notes are wrapped in a PROJECTNOTES element, and no other records are pulled in with
            ' them.
            sb.AppendLine("<PROJECTNOTES>")
            For Each intID In colIDs
                sb.AppendLine(P.NoteByID(intID).DataAsXML)
            Next
            sb.AppendLine("</PROJECTNOTES>")
            Return sb.ToString
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region


End Module
