' Writes a project's scenes, characters, items and locations out as XML-style text, and reads
' characters, items and locations back in. Scene export runs through three overloads: the
' OnlyNovelScenes overload picks the scenes, the filename overload builds the text with the
' StringBuilder overload and then writes it with cFile.WriteUnicodeForced. ExportComments emits
' the same header as the scene export but only the comment fragments found in scene text. Each
' import records the collection's count before UpdateFromXML and raises an added event for every
' index past that count.
Imports LibLorbeto
Imports LibLorbeto.ConstPublic
Imports LibLorbeto.Globals.modGlobals

Public Module modImportExportCharLocItems

    ''' <summary>
    ''' OnlyNovelScenes chooses GetNarrativeScenesInOrder; otherwise every ID from
    ''' SceneIDsInOrder(P, True) is looked up and collected in that order.
    ''' </summary>
    Public Function ExportScenes(P As clsProject, Filename As String, OnlyNovelScenes As Boolean) As Boolean
        Try

            Dim SB As New Text.StringBuilder
            SB.AppendLine(cXML.XMLHeaderV6)
            SB.AppendLine("<SCENES>")

            Dim colScenes As clsCollection(Of clsScene)
            If OnlyNovelScenes Then
                colScenes = GetNarrativeScenesInOrder(P)
            Else
                colScenes = New clsCollection(Of clsScene)
                For Each ID As Integer In SceneIDsInOrder(P, True)
                    colScenes.Add(P.SceneByID(ID), "", Nothing, Nothing)
                Next
            End If

            ' The collection overload builds and writes the file, and its Boolean result is
            ' returned unchanged.
            Return ExportScenes(P, Filename, colScenes)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function ExportScenes(P As clsProject, Filename As String, colS As clsCollection(Of clsScene)) As Boolean
        Try

            ' True is passed as the StripComments argument, so written files always get
            ' RemoveRawCode(text, True).
            Dim ScxtActu As System.Text.StringBuilder = ExportScenes(P, colS, True)

            ' The write result is the method's result; a False here means the text was built but
            ' not stored.
            Return cFile.WriteUnicodeForced(Filename, ScxtActu.ToString)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function ExportScenes(P As clsProject, colS As clsCollection(Of clsScene), StripComments As Boolean) As System.Text.StringBuilder
        Try
            Dim ScxtActu As New Text.StringBuilder
            ScxtActu.AppendLine(cXML.XMLHeaderV6)
            ' The canonical-names line wraps the BuildCanonicalChars result in double quotes, and
            ' the extra vbCrLf adds an empty line after it.
            ScxtActu.AppendLine("<CANONICAL_NAMES=" & ascii_DblQuote & BuildCanonicalChars(P) & ascii_DblQuote & ">" & vbCrLf)

            ' Scene blocks follow the order of colS, each holding the ID, the chapter ID and the
            ' processed text as CDATA.
            For Each S As clsScene In colS
                ScxtActu.AppendLine("<SCENE>")
                ScxtActu.AppendLine(cXML.Enclose(S.ID, "ID"))
                ScxtActu.AppendLine(cXML.Enclose(S.BelongsToChID, "BelongsToChID"))

                ' The text comes from Markup and is filtered by RemoveRawCode before being
                ' wrapped, so the CDATA holds the filtered text, not the raw markup.
                Dim sText As String = S.Markup
                sText = RemoveRawCode(sText, StripComments)
                ScxtActu.AppendLine(cXML.EncloseCData(sText, "SceneContent"))
                ScxtActu.AppendLine("</SCENE>")
            Next

            Return ScxtActu
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function ExportComments(P As clsProject, colS As clsCollection(Of clsScene)) As System.Text.StringBuilder
        Try

            Dim ScxtActu As New Text.StringBuilder
            ScxtActu.AppendLine(cXML.XMLHeaderV6)
            ScxtActu.AppendLine("<CANONICAL_NAMES=" & ascii_DblQuote & BuildCanonicalChars(P) & ascii_DblQuote & ">" & vbCrLf)

            For Each S As clsScene In colS
                Dim sMetadata As String = BuildMetadata(P, S.ID, "", True)
                sMetadata = sMetadata.Replace("/*", "<")
                sMetadata = sMetadata.Replace("*/", ">")

                ' Unlike ExportScenes, the text is taken from the SceneContent CDATA of the
                ' scene's YW7 XML, and RemoveRawCode gets False.
                Dim SbDataOnlyXml As String = S.DataAsXML_YW7_ONLY
                Dim sText As String = cXML.ExtractCData(SbDataOnlyXml, "SceneContent")
                sText = RemoveRawCode(sText, False)

                If sText.Contains("/*") Then
                    Dim sArray() As String = cXML.ExtractXMLArray(sText, "*/")
                    For Each S2 As String In sArray
                        ScxtActu.AppendLine(S2)
                    Next
                End If

            Next

            Return ScxtActu
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function ExportCharacters(P As clsProject, Filename As String) As Boolean
        Try
            Dim SB As New Text.StringBuilder
            SB.AppendLine(cXML.XMLHeaderV6)

            ' The collection appends its own XML after the header; when WriteXML reports False, no
            ' file is written and False is returned.
            If Not P.cChars.WriteXML(SB) Then Return False

            Return cFile.WriteUnicodeForced(Filename, SB.ToString)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function ExportItems(P As clsProject, Filename As String) As Boolean
        Try
            Dim SB As New Text.StringBuilder
            SB.AppendLine(cXML.XMLHeaderV6)

            ' Same pattern as ExportCharacters, using the item collection.
            If Not P.cItems.WriteXML(SB) Then Return False

            Return cFile.WriteUnicodeForced(Filename, SB.ToString)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function ExportLocations(P As clsProject, Filename As String) As Boolean
        Try
            Dim SB As New Text.StringBuilder
            SB.AppendLine(cXML.XMLHeaderV6)

            ' Same pattern as ExportCharacters, using the location collection.
            If Not P.cLocations.WriteXML(SB) Then Return False

            Return cFile.WriteUnicodeForced(Filename, SB.ToString)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Unlike ImportLocations and ImportItems, any exception here is swallowed and reported as
    ''' False.
    ''' </summary>
    Public Function ImportCharacters(P As clsProject, Filename As String) As Boolean
        Dim bReturn As Boolean = False

        Try
            Dim listCountPre As Integer
            listCountPre = P.cChars.Count

            Dim I As Integer
            Dim sText As String

            sText = cFile.ReadUnicodeForcedF(Filename)

            P.cChars.UpdateFromXML(sText, True, False)

            ' For example, 5 characters before and 8 after give indices 6 to 8, each raising an
            ' eCharacter added event; if the count did not grow, the loop does not run.
            For I = listCountPre + 1 To P.cChars.Count
                P.RaiseAdded(eRecord.eCharacter, P.cChars.IDFromIndex(I))
            Next

            bReturn = True

        Catch
            bReturn = False
        End Try

        Return bReturn
    End Function

    ''' <summary>
    ''' Any exception is rethrown to the caller rather than turned into False.
    ''' </summary>
    Public Function ImportLocations(P As clsProject, Filename As String) As Boolean
        Dim bReturn As Boolean = False

        Try
            Dim listCountPre As Integer
            listCountPre = P.cLocations.Count

            Dim I As Integer
            Dim sText As String

            sText = cFile.ReadUnicodeForcedF(Filename)

            P.cLocations.UpdateFromXML(sText, True, False)

            ' Same count-difference trace as in ImportCharacters, raised as eLocation.
            For I = listCountPre + 1 To P.cLocations.Count
                P.RaiseAdded(eRecord.eLocation, P.cLocations.IDFromIndex(I))
            Next

            bReturn = True

        Catch ex As Exception
            Throw ex
        End Try

        Return bReturn
    End Function

    Public Function ImportItems(P As clsProject, Filename As String) As Boolean
        Dim bReturn As Boolean = False

        Try
            Dim listCountPre As Integer
            listCountPre = P.cItems.Count

            Dim I As Integer
            Dim sText As String

            sText = cFile.ReadUnicodeForcedF(Filename)

            P.cItems.UpdateFromXML(sText, True, False)

            ' Same count-difference trace as in ImportCharacters, raised as eItem.
            For I = listCountPre + 1 To P.cItems.Count
                P.RaiseAdded(eRecord.eItem, P.cItems.IDFromIndex(I))
            Next

            bReturn = True

        Catch ex As Exception
            Throw ex
        End Try

        Return bReturn
    End Function

End Module
