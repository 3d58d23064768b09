Option Explicit On
Option Strict On

Imports LibLorbeto.Compat
Imports LibLorbeto.Compat.CompatStd
Imports LibLorbeto.Globals.modGlobals

Public Module modMetadata

    Public Function BuildMetadata(P As clsProject, ScID As Integer, ExistingMetadata As String, SkipCanonical As Boolean) As String
        ' Header plus existing metadata only, with no scene markup appended.
        Return BuildMetadata(P, ScID, ExistingMetadata, False, "", SkipCanonical)
    End Function

    Public Function BuildMetadata(P As clsProject, ScID As Integer,
                                  ExistingMetadata As String, WithScene As Boolean,
                                  strMarkup As String, SkipCanonical As Boolean) As String
        Dim S As New Text.StringBuilder

        Dim strClean As String = CleanMetadata(ExistingMetadata)
        S.AppendLine(BuildHeader(P, ScID, strClean.Length, SkipCanonical))

        ' Whitespace-only leftovers still count as content and get wrapped; only a truly empty
        ' string skips the block.
        If strClean.Length > 0 Then
            S.AppendLine("/*" & vbCrLf & strClean & vbCrLf & "*/")
        End If

        If WithScene Then
            Dim strScene As String = RemoveRawCode(strMarkup, True)
            S.AppendLine(strScene)
        End If

        Return S.ToString
    End Function

    Public Function BuildHeader(P As clsProject, ScID As Integer, MetadataLength As Integer, SkipCanonical As Boolean) As String
        Dim s As New Text.StringBuilder

        Dim cScene As clsScene = P.SceneByID(ScID)

        ' -1 means "not found". The header prints index+1, so a missing scene shows 0 and the
        ' first scene shows 1.
        Dim narrativeSceneIndex As Integer = -1
        Dim chapterSceneIndex As Integer = -1


        Dim ch As clsChapter = P.ChapterThatOwns(ScID)
        Dim ChID As Integer = ch.ID

        Dim narrativeScenes As List(Of Integer) = NarrativeSceneIDs(P)
        Dim chapterScenes As List(Of Integer) = NarrativeSceneIDs(P, ch)
        ' Any exception is swallowed, and the lines appended up to that point are returned as the
        ' header.
        Try
            For i As Integer = 0 To narrativeScenes.Count - 1
                If narrativeScenes(i) = ScID Then
                    narrativeSceneIndex = i
                    Exit For
                End If
            Next
            For i As Integer = 0 To chapterScenes.Count - 1
                If chapterScenes(i) = ScID Then
                    chapterSceneIndex = i
                    Exit For
                End If
            Next

            s.AppendLine("/*")
            ' Spaces are removed so each value is a single token after the "=".
            s.AppendLine($"SERIESTITLE={Replace(P.SeriesName, " ", "")}")
            s.AppendLine($"SERIESINDEX={Replace(P.SeriesIndex, " ", "")}")
            s.AppendLine($"NOVELTITLE={Replace(P.Title, " ", "")}")
            s.AppendLine($"ScID={ScID}")
            s.AppendLine($"CHAPTERSCENECOUNT={chapterScenes.Count}")
            s.AppendLine($"CHAPTERSCENEINDEX={chapterSceneIndex + 1}")
            s.AppendLine($"NARRATIVESCENECOUNT={narrativeScenes.Count}")
            s.AppendLine($"NARRATIVESCENEINDEX={narrativeSceneIndex + 1}")
            If Not SkipCanonical Then
                s.AppendLine(BuildCanonicalRows(P, cScene))
            End If
            ' Example: narrativeScenes {10,14,22}. ScID 14 has index 1 and gets PREV=10 and
            ' NEXT=22. ScID 22 gets PREV=14 and no NEXT. A ScID not in the list (index -1) gets
            ' neither line.
            If narrativeSceneIndex > 0 Then
                s.AppendLine($"PREV={narrativeScenes(narrativeSceneIndex - 1)}")
            End If
            If narrativeSceneIndex >= 0 AndAlso narrativeSceneIndex < narrativeScenes.Count - 1 Then
                s.AppendLine($"NEXT={narrativeScenes(narrativeSceneIndex + 1)}")
            End If
            ' Flags that no earlier metadata followed this header.
            If MetadataLength = 0 Then
                s.AppendLine($"METADATA=UNKNOWN")
            End If
            s.AppendLine("*/")

        Catch ex As Exception

        End Try
        Return s.ToString
    End Function

    ''' <summary>
    ''' Project-wide variant: lists every character, and always writes the AKA and ROLES labels even
    ''' when their cells are empty. It has no location or item rows and ends with a blank line.
    ''' </summary>
    Public Function BuildCanonicalRows(P As clsProject) As String
        Dim canonicalChars As String
        Dim cell As String

        cell = BuildCanonicalChars(P)
        canonicalChars = "CANONICAL_NAMES=" & cell & vbCrLf

        canonicalChars &= "AKA=" & BuildCanonicalAKA(P, cell) & vbCrLf

        canonicalChars &= "ROLES=" & BuildCanonicalRoles(P, cell) & vbCrLf & vbCrLf
        Return canonicalChars

    End Function

    ''' <summary>
    ''' Scene variant: the CANONICAL_* lines are always written, while the AKA, ROLES, LOC_AKA and
    ''' ITEM_AKA lines appear only when non-empty. There is no trailing newline, because
    ''' BuildHeader's AppendLine supplies it.
    ''' </summary>
    Public Function BuildCanonicalRows(P As clsProject, S As clsScene) As String
        Dim canonicalChars As String
        Dim cell As String
        Dim akaCell As String
        Dim rolesCell As String

        cell = BuildCanonicalChars(P, S)
        canonicalChars = "CANONICAL_NAMES=" & cell

        akaCell = BuildCanonicalAKA(P, cell)
        If akaCell.Length > 0 Then
            canonicalChars &= vbCrLf & "AKA=" & akaCell
        End If

        rolesCell = BuildCanonicalRoles(P, cell)
        If rolesCell.Length > 0 Then
            canonicalChars &= vbCrLf & "ROLES=" & rolesCell
        End If

        cell = BuildCanonicalLoc(P, S)
        canonicalChars &= vbCrLf & "CANONICAL_LOC=" & cell

        akaCell = BuildCanonicalAKA_Loc(P, cell)
        If akaCell.Length > 0 Then
            canonicalChars &= vbCrLf & "LOC_AKA=" & akaCell
        End If

        cell = BuildCanonicalItems(P, S)
        canonicalChars &= vbCrLf & "CANONICAL_ITEMS=" & cell

        akaCell = BuildCanonicalAKA_Items(P, cell)
        If akaCell.Length > 0 Then
            canonicalChars &= vbCrLf & "ITEM_AKA=" & akaCell
        End If

        Return canonicalChars

    End Function

    ''' <summary>
    ''' A character is listed if Major or if SceneContainsCharacter accepts it, under its first
    ''' known name with spaces removed, e.g. ID 7 "Anna Smith" gives "7:AnnaSmith;".
    ''' </summary>
    Public Function BuildCanonicalChars(P As clsProject, cScene As clsScene) As String
        Dim cell As String = ""
        For Each c As clsCharacter In P.Chars
            If c.Major OrElse SceneContainsCharacter(P, cScene, c) Then
                cell &= $"{c.ID}:{cText.RemoveAllSpaces(c.AllKnownNames(0))};"
            End If
        Next
        Return cell
    End Function

    Public Function BuildCanonicalAKA(P As clsProject, CanonicalChars As String) As String
        Dim cell As String = ""
        Dim strName As String = ""
        Dim strNames As String = ""
        Dim c As clsCharacter
        ' Index 0 of AllKnownNames is the canonical name already listed, so aliases start at index
        ' 1.
        For Each charid As Integer In ExtractIDsFromCanonical(CanonicalChars)
            c = P.CharByID(charid)
            strNames = $"{c.ID}:"
            For j As Integer = 1 To c.AllKnownNames.Count - 1
                strName = cText.RemoveAllSpaces(c.AllKnownNames(j))
                If strName.Length > 0 Then
                    strNames &= strName
                    ' j never reaches Count inside the loop, so every non-empty alias gets a comma
                    ' and TrimEnd below strips the last. Example: {"Anna Smith","Annie","","The
                    ' Boss"} gives "7:Annie,TheBoss".
                    If j < c.AllKnownNames.Count Then strNames &= ","
                End If
            Next
            If strNames.EndsWith(",") Then
                strNames = strNames.TrimEnd(CChar(","))
            End If
            ' A character whose aliases are all blank is left out of the cell entirely.
            If strNames <> $"{c.ID}:" Then cell &= strNames & ";"
        Next
        Return cell
    End Function

    Public Function BuildCanonicalLoc(P As clsProject, cScene As clsScene) As String
        Dim Cell As String = ""
        For Each Lid As Integer In cScene.LocIDs
            ' Unlike character names, location and item names keep their spaces.
            Cell &= $"{Lid}:{P.LocationByID(Lid).Name};"
        Next
        Return Cell
    End Function

    Public Function BuildCanonicalItems(P As clsProject, cScene As clsScene) As String
        Dim Cell As String = ""
        For Each Iid As Integer In cScene.ItemIDs
            Cell &= $"{Iid}:{P.ItemByID(Iid).Name};"
        Next
        Return Cell
    End Function

    ''' <summary>
    ''' Same algorithm as BuildCanonicalAKA, applied to locations named in a CANONICAL_LOC cell.
    ''' </summary>
    Public Function BuildCanonicalAKA_Loc(P As clsProject, CanonicalString As String) As String
        Dim cell As String = ""
        Dim strName As String = ""
        Dim strNames As String = ""
        Dim c As clsLocation
        For Each Lid As Integer In ExtractIDsFromCanonical(CanonicalString)
            c = P.LocationByID(Lid)
            strNames = $"{c.ID}:"
            For j As Integer = 1 To c.AllKnownNames.Count - 1
                strName = cText.RemoveAllSpaces(c.AllKnownNames(j))
                If strName.Length > 0 Then
                    strNames &= strName
                    If j < c.AllKnownNames.Count Then strNames &= ","
                End If
            Next
            If strNames.EndsWith(",") Then
                strNames = strNames.TrimEnd(CChar(","))
            End If
            If strNames <> $"{c.ID}:" Then cell &= strNames & ";"
        Next
        Return cell
    End Function

    ''' <summary>
    ''' Same algorithm again, applied to items named in a CANONICAL_ITEMS cell.
    ''' </summary>
    Public Function BuildCanonicalAKA_Items(P As clsProject, CanonicalString As String) As String
        Dim cell As String = ""
        Dim strName As String = ""
        Dim strNames As String = ""
        Dim c As clsItem
        For Each Iid As Integer In ExtractIDsFromCanonical(CanonicalString)
            c = P.ItemByID(Iid)
            strNames = $"{c.ID}:"
            For j As Integer = 1 To c.AllKnownNames.Count - 1
                strName = cText.RemoveAllSpaces(c.AllKnownNames(j))
                If strName.Length > 0 Then
                    strNames &= strName
                    If j < c.AllKnownNames.Count Then strNames &= ","
                End If
            Next
            If strNames.EndsWith(",") Then
                strNames = strNames.TrimEnd(CChar(","))
            End If
            If strNames <> $"{c.ID}:" Then cell &= strNames & ";"
        Next
        Return cell
    End Function

    Public Function BuildCanonicalRoles(P As clsProject, CanonicalChars As String) As String

        Dim cell As String = ""
        Dim strrole As String = ""
        Dim strroles As String = ""
        Dim c As clsCharacter
        For Each charid As Integer In ExtractIDsFromCanonical(CanonicalChars)
            c = P.CharByID(charid)
            strroles = $"{c.ID}:"
            ' Roles start at index 0 because RolesArray holds no canonical entry to skip. Blank
            ' roles are dropped after spaces are removed.
            For j As Integer = 0 To c.RolesArray.Count - 1
                strrole = cText.RemoveAllSpaces(c.RolesArray(j))
                If strrole.Length > 0 Then
                    strroles &= strrole & ","
                End If
            Next
            If strroles.EndsWith(",") Then
                strroles = strroles.TrimEnd(CChar(","))
            End If
            If strroles <> $"{c.ID}:" Then cell &= strroles & ";"
        Next
        Return cell

    End Function

    ''' <summary>
    ''' Takes the text before the first ":" of each non-empty ";"-separated part as the ID. An
    ''' exception stops parsing and returns the IDs gathered so far.
    ''' </summary>
    Private Function ExtractIDsFromCanonical(CanonicalChars As String) As List(Of Integer)
        Dim L As New List(Of Integer)
        Dim parts As String() = CanonicalChars.Split(CChar(";"))
        Try
            For Each part As String In parts
                If part.Length > 0 Then
                    Dim CharArray As String() = part.Split(CChar(":"))
                    L.Add(CInt(Val(CharArray(0))))
                End If
            Next
        Catch ex As Exception

        End Try
        Return L
    End Function

    Public Function BuildCanonicalChars(P As clsProject) As String
        Dim cell As String = ""
        For Each c As clsCharacter In P.Chars
            cell &= $"{c.ID}:{cText.RemoveAllSpaces(c.AllKnownNames(0))};"
        Next
        Return cell
    End Function

    Public Function CleanMetadata(Text As String) As String
        If Text.Contains("YWRITER PROJECT-METADATA v1.41") Then
            Text = Text.Replace("YWRITER PROJECT-METADATA v1.41", "")
        End If
        Return Text.Replace("/*", "").Replace("*/", "")
    End Function

    ''' <summary>
    ''' Writes the character's C entries, each cut from its whole-word C&lt;ID&gt; through the first
    ''' following "]". With no C entries it returns at once and writes nothing else. Brief mode adds
    ''' only PHYS. Full mode adds K, R and SET, then N, S, P, Q, PHYS and CMT.
    ''' </summary>
    Public Sub AppendCharacterMetadata(P As clsProject, s As clsScene, cC As clsCharacter, Brief As Boolean, ByRef Output As Text.StringBuilder)
        Dim Metadata As String = s.Metadata
        Dim M As New clsMetadata(Metadata)
        Dim sname As String = P.SeriesName
        Dim sindex As String = P.SeriesIndex
        Dim pname As String = P.Title

        Dim strChar As String
        Dim data As List(Of String) = M.GetEntriesForCharacter(cC.ID, "C")
        If data.Count = 0 Then
            Return
        End If

        Dim pos As Integer ' The position at which the match was found;
        Dim ends As Integer ' The position at  which the match ends, at the ]
        For Each Item As String In data
            strChar = Item.Trim
            ' The \b boundaries stop C12 from matching inside C123. Example: "x C12[happy] y"
            ' yields "C=C12[happy]". Without a "]" the rest of the entry is taken.
            pos = Text.RegularExpressions.Regex.Match(strChar, "\bC" & cC.ID & "\b").Index
            If pos >= 0 Then
                ends = strChar.IndexOf("]", pos, StringComparison.OrdinalIgnoreCase)
                If ends >= 0 Then
                    Output.AppendLine("C=" & strChar.Substring(pos, ends - pos + 1))
                Else
                    Output.AppendLine("C=" & strChar.Substring(pos))
                End If
            End If
        Next
        If Not Brief Then AddData(M, cC.ID, "K", Output)
        If Not Brief Then AddData(M, cC.ID, "R", Output)
        If Not Brief Then AddData(M, cC.ID, "SET", Output)
        If Brief Then
            AddData(M, cC.ID, "PHYS", Output)
            Return
        End If

        For Each tag As String In {"N", "S", "P", "Q", "PHYS", "CMT"}
            AddData(M, cC.ID, tag, Output)
        Next

    End Sub

    ''' <summary>
    ''' Writes one "Field=entry" line for each entry clsMetadata returns for that character and
    ''' field.
    ''' </summary>
    Private Sub AddData(M As clsMetadata,
                        ID As Integer, Field As String, Output As Text.StringBuilder)
        Dim Data As List(Of String)
        Dim strData As String
        Data = M.GetEntriesForCharacter(ID, Field)
        For Each strData In Data
            Output.AppendLine(Field & "=" & strData)
        Next
    End Sub

    ''' <summary>
    ''' Drops spaces, apostrophes and hyphens, so "O'Neil-Ray" also matches "ONeilRay".
    ''' </summary>
    Private Function CleanName(Name As String) As String
        Return cText.RemoveAll(Name, {" ", "'", "-"})
    End Function

    Public Sub RepairMetadata(P As clsProject, IncludingTitleAndDesc As Boolean)
        For i As Integer = P.Scenes.FirstIndex To P.Scenes.LastIndex
            Dim S As clsScene = P.Scenes.ByIndex(i)
            RepairSceneMetadata(P, S, IncludingTitleAndDesc)
        Next
    End Sub

    ''' <summary>
    ''' Only non-blank metadata is rewritten. Blank metadata leaves the scene untouched.
    ''' </summary>
    Public Sub RepairSceneMetadata(P As clsProject, S As clsScene, IncludingTitleAndDesc As Boolean)
        Dim strMetadata As String = S.Metadata.Trim
        If strMetadata.Length > 0 Then
            Dim cM As New clsMetadata(strMetadata)
            Dim cM_clone As New clsMetadata(strMetadata)
            If Not IncludingTitleAndDesc Then
                ' Here the tag work runs on cM_clone.ToBlock(True). TITLE and SUM are then taken
                ' from the untouched cM and placed back in front at the end.
                strMetadata = cM_clone.ToBlock(True)
            End If
            ' The title and synopsis are unlikely to contain character ID tags and might be complicated by detailed plot information.
            ' Tags may need conversion, however
            Dim TAGS As String
            ' First pass over all known names collapses doubled names and turns "The Name" into
            ' "Name". The Binary compare makes it case-sensitive, and start 1 with count -1
            ' replaces every occurrence.
            For Each c As clsCharacter In P.Chars
                For Each aka As String In c.AllKnownNames
                    If aka.Trim.Length > 0 Then
                        strMetadata = RemoveDuplicatedNameParts(P, aka, strMetadata)
                        strMetadata = Replace(strMetadata, "The " & aka, aka, 1, -1, CompatStd.CompareMethod.Binary)
                    End If
                Next
            Next

            ' Full names are tagged before short names and aliases. Example: "Anna Smith" becomes
            ' C7 as a whole instead of "Anna" being tagged first and leaving "C7 Smith".
            For Each c As clsCharacter In P.Chars
                If c.FullName.Trim.Length > 0 Then
                    strMetadata = ReplaceWholeName(strMetadata, c.FullName, $"C{c.ID}")
                    strMetadata = ReplaceWholeName(strMetadata, CleanName(c.FullName), $"C{c.ID}")
                End If
            Next
            For Each c As clsCharacter In P.Chars
                If c.Name.Trim.Length > 0 Then
                    strMetadata = ReplaceWholeName(strMetadata, c.Name, $"C{c.ID}")
                    strMetadata = ReplaceWholeName(strMetadata, CleanName(c.Name), $"C{c.ID}")
                End If
            Next
            For Each c As clsCharacter In P.Chars
                For Each aka As String In c.AKAArray
                    If aka.Trim.Length > 0 Then
                        strMetadata = ReplaceWholeName(strMetadata, aka, $"C{c.ID}")
                        strMetadata = ReplaceWholeName(strMetadata, CleanName(aka), $"C{c.ID}")
                    End If
                Next
            Next
            If IncludingTitleAndDesc Then
                TAGS = strMetadata
            Else
                ' TITLE and SUM are rebuilt from the original cM values, ahead of the tagged
                ' block.
                TAGS = $"TITLE={cM.Title}{vbCrLf}SUM={cM.Sum}{vbCrLf}{strMetadata}"
            End If
            S.Metadata = TAGS
        End If

    End Sub

    Private Function ReplaceWholeName(Metadata As String, Name As String, Tag As String) As String
        If Name.Length = 0 Then Return Metadata
        ' Lookarounds are used instead of \b, so names that begin or end with punctuation still
        ' match as whole names. A "$" in the tag is doubled so Regex.Replace inserts it literally.
        Dim pattern As String = $"(?<![A-Za-z0-9]){Text.RegularExpressions.Regex.Escape(Name)}(?![A-Za-z0-9])"
        Return Text.RegularExpressions.Regex.Replace(Metadata, pattern, Tag.Replace("$", "$$"))
    End Function

    ''' <summary>
    ''' For multi-word names each word is de-duplicated first, then the whole name. Example: "Anna
    ''' Anna Smith" becomes "Anna Smith".
    ''' </summary>
    Private Function RemoveDuplicatedNameParts(P As clsProject, name As String, strippedMetadata As String) As String

        Dim parts As String() = name.Split(CChar(" "))
        If parts.Length > 1 Then
            For Each part As String In parts
                If part.Trim.Length > 0 Then strippedMetadata = ReplaceRepeatedWords(P, strippedMetadata, part)
            Next
        End If
        strippedMetadata = ReplaceRepeatedWords(P, strippedMetadata, name)

        Return strippedMetadata
    End Function

    Public Function MakeHumanReadable(P As clsProject, Metadata As String) As String
        For Each c As clsCharacter In P.Chars
            ' Turns each C<ID> back into the character's Name. The digit lookahead keeps C7 from
            ' matching inside C70.
            Metadata = ReplaceEntityInMetadata(Metadata, $"C{c.ID}", c.Name)
        Next
        Return Metadata
    End Function

    Public Function ReplaceRepeatedWords(P As clsProject, Metadata As String, Word As String) As String
        ' Look for situations where the name has accidenally been entered twice.
        Dim escapedWord As String = Text.RegularExpressions.Regex.Escape(Word)
        ' Matches the word followed by one or more space-separated repeats, not preceded by a
        ' letter. Example: "Bob Bob Bob said" becomes "Bob said".
        Dim pattern As String = $"(?<![A-Za-z]){escapedWord}(?: {escapedWord})+\b"
        Dim Replacement As String = Word.Replace("$", "$$")
        Dim tmp As String = ""

        If Metadata.Length > 0 Then

            tmp = Text.RegularExpressions.Regex.Replace(Metadata, pattern, Replacement)

            ' A replacement can only shorten the text, so a length change is enough to detect and
            ' log a repair.
            If tmp.Length <> Metadata.Length Then
                cLog.Add($"Repaired repeated {Word} in metadata")
                Metadata = tmp
            End If
        End If

        Return Metadata

    End Function

    Public Function ReplaceEntityInMetadata(Metadata As String, LookFor As String, ReplaceWith As String) As String
        ' E.g Replace "C123" in metadata with the name of the character whose ID is 123.
        Dim pattern As String = $"(?<![A-Za-z0-9]){System.Text.RegularExpressions.Regex.Escape(LookFor)}(?![A-Za-z0-9])"
        ' IgnoreCase means "c123" is replaced as well as "C123".
        Return Text.RegularExpressions.Regex.Replace(Metadata, pattern, ReplaceWith, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Without Multiline, "^" on the whole string only matches at its start, so the text must begin
    ''' with an ID= line or Nothing is returned. Lines after each ID= line form that scene's group.
    ''' A repeated ID overwrites the earlier group, and an ID with no following lines is skipped.
    ''' </summary>
    Public Function ReadSceneMetadata(P As clsProject, MultiSceneMetadata As String) As Dictionary(Of Integer, String)
        Dim SceneMetadata As New Dictionary(Of Integer, String)
        Dim ExtractId As New Text.RegularExpressions.Regex("^ID=(\d+)", Text.RegularExpressions.RegexOptions.IgnoreCase)

        If Not ExtractId.Match(MultiSceneMetadata).Success Then
            cLog.AddAction("This string does not contain a recognised ID field.", Reflection.MethodBase.GetCurrentMethod)
            Return Nothing
        End If

        Dim CurrentID As Integer = -1
        Dim sb As New Text.StringBuilder

        ' Splitting is done on vbLf, so line endings are normalised before the split.
        MultiSceneMetadata = cText.CRLF2LF(MultiSceneMetadata)
        For Each line As String In cText.TextStringToArray(MultiSceneMetadata, vbLf, False)
            ' the regex extracts the scene ID
            Dim match As Text.RegularExpressions.Match = ExtractId.Match(line)
            If match.Success Then
                ' If we encounter another ID, save the current group and start a new one
                If CurrentID <> -1 AndAlso sb.Length > 0 Then
                    SceneMetadata(CurrentID) = sb.ToString.TrimEnd()
                End If
                ' A new ID line starts a fresh group; the previous one was saved just above.
                CurrentID = Integer.Parse(match.Groups(1).Value)
                sb.Clear()
            Else
                If CurrentID <> -1 Then
                    ' If we are inside a group, add the line to the string
                    sb.AppendLine(line)
                End If
            End If
        Next

        ' Save the last group
        If CurrentID <> -1 AndAlso sb.Length > 0 Then
            ' The final group has no following ID line to trigger its save, so it is stored here.
            SceneMetadata(CurrentID) = sb.ToString.TrimEnd()
        End If

        Return SceneMetadata

    End Function

    Public Sub ParseBulkMetadata(P As clsProject, Filewithpath As String)
        ' Reads the whole file and hands its text to ParseBulkMetadataFromString.
        Dim txt As String = cFile.ReadUnicodeForcedF(Filewithpath)
        ParseBulkMetadataFromString(P, txt)
    End Sub

    Public Sub ParseBulkMetadataFromString(P As clsProject, BulkMetaData As String)
        Dim Scenedata As Dictionary(Of Integer, String) = ReadSceneMetadata(P, BulkMetaData)
        If Scenedata IsNot Nothing Then
            Dim id As Integer
            Dim metadata As String
            Dim M As clsMetadata
            For Each kvp As KeyValuePair(Of Integer, String) In Scenedata
                id = kvp.Key
                metadata = kvp.Value
                ' Each parsed ID is looked up in the project. The title and summary are converted
                ' from C<ID> tags back to names, and the rest is stored via ToBlock(False).
                Dim S As clsScene = P.SceneByID(id)
                M = New clsMetadata(metadata)
                S.Title = MakeHumanReadable(P, M.Title)
                S.DescText = MakeHumanReadable(P, M.Sum)
                S.Metadata = M.ToBlock(False)
            Next
        End If
    End Sub

End Module
