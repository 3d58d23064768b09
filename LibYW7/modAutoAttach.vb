' Scans each listed scene's plain text for the names of the project's items, locations and
' characters, and attaches each match to the scene by ID. Each AutoAttach routine walks the
' chapters, then the scenes each chapter lists, then every record of one kind. It skips records
' the scene already holds, so it only adds attachments and never removes them. Name tests go
' through TextContainsTitle, which characters reach through SceneContainsCharacter. Characters are
' also attached from the scene's C metadata entries.
Imports LibLorbeto
Imports LibLorbeto.Compat

Public Module modAutoAttach
    ''' <summary>
    ''' The item's Title is tried first, and its AKA names only when the title is not found. Blank
    ''' AKA entries are skipped. The scene text is read once into T and reused for every item.
    ''' </summary>
    Public Sub AutoAttachItems(P As clsProject)
        'Go through all scenes and see if a item is named in the text, if so attach it
        Dim Items As IEnumerator = Nothing

        Try

            Items = P.Chapters.GetEnumerator()
            While Items.MoveNext()
                Dim Ch As clsChapter = Items.Current
                For i As Integer = 1 To Ch.SceneCount
                    Dim S = P.SceneByID(Ch(i))
                    Dim T = S.PlainText

                    Dim Item As clsItem
                    Dim f As IEnumerator = Nothing
                    Try

                        f = P.Items.GetEnumerator
                        While f.MoveNext
                            Item = f.Current

                            ' Checking ContainsItemID first means an item already attached to the
                            ' scene is never searched for again.
                            If Not S.ContainsItemID(Item.ID) Then
                                If TextContainsTitle(P, T, Item.Title) Then
                                    S.AddItemByID(Item.ID)
                                Else
                                    'Try AKA if it's not already
                                    For Each Name As String In Item.AKAArray
                                        If Name <> "" Then
                                            If TextContainsTitle(P, T, Name) Then
                                                S.AddItemByID(Item.ID)
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End While
                    Finally
                        ' IEnumerator does not inherit IDisposable, so the enumerator is disposed
                        ' only if its runtime type implements it.
                        If TypeOf f Is IDisposable Then
                            TryCast(f, IDisposable).Dispose()
                        End If
                    End Try
                Next
            End While
        Catch e As Exception
            Throw e
        Finally
            If TypeOf Items Is IDisposable Then
                TryCast(Items, IDisposable).Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow as AutoAttachItems, using the project's Locations and the scene's
    ''' location IDs.
    ''' </summary>
    Public Sub AutoAttachLocations(P As clsProject)
        'Go through all scenes and see if a location is named in the text, if so attach it
        Dim Chapters As IEnumerator = Nothing

        Try

            Chapters = P.Chapters.GetEnumerator()
            While Chapters.MoveNext()

                Dim Ch As clsChapter = Chapters.Current
                For i As Integer = 1 To Ch.SceneCount
                    Dim S = P.SceneByID(Ch(i))
                    Dim T = S.PlainText

                    Dim Loc As clsLocation
                    Dim e As IEnumerator = Nothing
                    Try

                        e = P.Locations.GetEnumerator()
                        While e.MoveNext()
                            Loc = e.Current
                            If Not S.ContainsLocID(Loc.ID) Then
                                If TextContainsTitle(P, T, Loc.Title) Then
                                    S.AddLocationByID(Loc.ID)
                                Else
                                    'Try AKA if it's not already
                                    For Each Name As String In Loc.AKAArray
                                        If Name <> "" Then
                                            If TextContainsTitle(P, T, Name) Then
                                                S.AddLocationByID(Loc.ID)
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End While
                    Finally
                        If TypeOf e Is IDisposable Then
                            TryCast(e, IDisposable).Dispose()
                        End If
                    End Try
                Next
            End While
        Catch ex As Exception
            Throw ex
        Finally
            If TypeOf Chapters Is IDisposable Then
                TryCast(Chapters, IDisposable).Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs two passes per scene: a name search over every character, then the scene's C metadata
    ''' list. A character can be attached by either route.
    ''' </summary>
    Public Sub AutoAttachCharacters(P As clsProject)
        'Go through all scenes and see if a character is named in the text, if so attach it

        Dim Chapters As IEnumerator = Nothing

        Try
            Chapters = P.Chapters.GetEnumerator
            While Chapters.MoveNext()
                Dim Ch As clsChapter = Chapters.Current
                For i As Integer = 1 To Ch.SceneCount
                    Dim S As clsScene = P.SceneByID(Ch(i))
                    Dim T = S.PlainText
                    Dim cCh As IEnumerator = Nothing
                    'First run through the list of names and see if they appear in the text
                    Try
                        cCh = P.Chars.GetEnumerator()
                        While cCh.MoveNext()
                            Dim Ch1 As clsCharacter = cCh.Current
                            If Not S.ContainsCharID(Ch1.ID) Then
                                ' SceneContainsCharacter tries every name in AllKnownNames, not
                                ' just the title.
                                If SceneContainsCharacter(P, S, Ch1) Then
                                    S.AddCharByID(Ch1.ID)
                                End If
                            End If
                        End While
                    Finally
                        If TypeOf cCh Is IDisposable Then
                            TryCast(cCh, IDisposable).Dispose()
                        End If
                    End Try

                    'Then check the C metadata entries and add any as needed
                    Dim MC As List(Of String) = S.cMetadata.GetList("C")
                    For Each MCh As String In MC
                        ' Only entries with "[" after position 0 are used. The text before it has
                        ' every "C" removed and goes through CInt, so "C12[x]" yields ID 12. A
                        ' prefix that is still not numeric makes CInt throw, which the outer Catch
                        ' rethrows, ending the whole run.
                        Dim LB As Integer = MCh.IndexOf("[")
                        If LB > 0 Then
                            Dim CID As Integer = CInt(MCh.Substring(0, LB).Replace("C", ""))
                            If Not S.ContainsCharID(CID) Then
                                S.AddCharByID(CID)
                            End If
                        End If
                    Next
                Next
            End While
        Catch ex As Exception
            Throw
        Finally
            If TypeOf Chapters Is IDisposable Then
                TryCast(Chapters, IDisposable).Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True at the first non-empty name found in the scene's plain text. Sc.PlainText is
    ''' read again for each name.
    ''' </summary>
    Public Function SceneContainsCharacter(P As clsProject, Sc As clsScene, cCh As clsCharacter) As Boolean
        For Each Name As String In cCh.AllKnownNames
            If Name.Length > 0 Then
                If TextContainsTitle(P, Sc.PlainText, Name) Then
                    Return True
                End If
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Whitespace-only titles never match. A case-sensitive substring test comes first, and a
    ''' case-insensitive one follows only for titles containing a space. So "Red Door" matches "red
    ''' door", while "Key" must match its capitals exactly. Both are substring tests, so "Key" also
    ''' matches inside "Keyhole".
    ''' </summary>
    Private Function TextContainsTitle(P As clsProject, PlainText As String, Title As String) As Boolean
        If Title.Trim = "" Then Return False

        Try
            If PlainText.Contains(Title) Then
                Return True
            End If

            'Try with different capitalization
            If Title.Contains(" ") Then
                ' Instr returns a 1-based position, so any value above 0 means the title was
                ' found.
                If CompatStd.Instr(PlainText, Title, CompatStd.CompareMethod.Text) > 0 Then
                    Return True
                End If
            End If
            Return False
        Catch e As Exception
            Throw e
        End Try
    End Function
End Module
