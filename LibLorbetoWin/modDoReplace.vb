Option Explicit On
Option Strict On
Imports LibLorbeto.SJFind
Imports LibLorbeto.SJMedia
Imports LibLorbetoControls
Imports LibLorbeto.SJShared


Public Module modDoReplace

    ''' <summary>
    ''' Replaces only the current single-find match, and returns True when a replacement was made.
    ''' </summary>
    Function DoReplace(ByVal F As frmFind, ByVal cFind As clsFind, ByVal txtMain As RichTextBoxUndo, ByVal Options As FindOptions) As Boolean
        If Options.FindType = FindType.SingleFind Then
            ' If the selection no longer starts at the last match, nothing is replaced.
            If txtMain.SelectionStart = cFind.LastMatchLocation Then
                ' check selected text and match value with case-sensitive option; if not sensitive, make both strings lcase.
                If cFind.MatchValue.Length > 0 Then
                    If Options.Sensitive And txtMain.SelectedText = cFind.MatchValue Then
                        ' The deletion is recorded before the text changes and the insertion after
                        ' it, both at the match start, so undo can put the original back.
                        txtMain.AddDeletedItem(cFind.LastMatchLocation, cFind.MatchValue)
                        txtMain.SelectedText = Options.ReplaceWith
                        txtMain.AddInsertedItem(cFind.LastMatchLocation, Options.ReplaceWith)
                        Return True
                    ElseIf Not Options.Sensitive AndAlso txtMain.SelectedText.ToLower = cFind.MatchValue.ToLower Then
                        ' We are holding the selected text, and we know there is a match value,
                        ' so if it is not sensitive simply replace that selected text with replacement text.
                        txtMain.AddDeletedItem(cFind.LastMatchLocation, cFind.MatchValue)
                        txtMain.SelectedText = Options.ReplaceWith
                        txtMain.AddInsertedItem(cFind.LastMatchLocation, Options.ReplaceWith)
                        Return True

                    End If
                End If
            End If

        End If
        ' Reached for other find types, an empty match value, a moved selection, or selected text
        ' that no longer matches.
        Return False
    End Function

    Function DoReplaceAll(ByRef F As frmFind, ByVal cFind As clsFind, ByRef txtMain As RichTextBoxUndo, ByVal Options As FindOptions) As Boolean

        DoReplaceAll = False

        If Options.FindType = FindType.FindAll Then

            Dim S As String
            S = txtMain.Text

            ' Empty text returns False without starting a search.
            If S.Length = 0 Then
                DoReplaceAll = False
            Else
                If S.Length > 0 Then

                    cFind.SetupSearch(Options, True)
                    cFind.SetText(S)

                    ' Call the Find method to find and store all instances of the string.
                    Dim SingleMatch As Integer = cFind.Find(True)

                    If SingleMatch <> -1 Then

                        DoReplaceAll = True  ' at least one replacement was made.

                    End If

                    ' A result of -1 ends the loop, so every match found is replaced before
                    ' returning.
                    While Not SingleMatch = -1

                        ' Each match is selected by its position and match length, then
                        ' overwritten in the editor.
                        txtMain.SelectionStart = SingleMatch

                        txtMain.SelectionLength = cFind.MatchValue.Length
                        ' Perform the actual replacement for each item.
                        txtMain.AddDeletedItem(cFind.LastMatchLocation, cFind.MatchValue)
                        txtMain.SelectedText = Options.ReplaceWith
                        txtMain.AddInsertedItem(cFind.LastMatchLocation, Options.ReplaceWith)
                        SingleMatch = cFind.Find(False)

                    End While

                End If

            End If

        End If

    End Function
End Module
