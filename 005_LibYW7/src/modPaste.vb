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
