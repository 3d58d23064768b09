Imports LibLorbeto

Public Module modExp
    ''' <summary>
    ''' Returns the chapter IDs stored in the named preset. If there is no preset of that name, an
    ''' empty collection is returned.
    ''' </summary>
    Public Function ReadCustomExport(ByVal P As clsProject, ByVal ExportTitle As String) As clsCollection(Of Int32)

        Try
            'New method
            If P.cPresets.Contains(ExportTitle) Then
                Dim cPreset As clsPreset = P.cPresets.ByKey(ExportTitle)
                Dim colAKAs As New clsCollection(Of String)
                Dim colChIDs As New clsCollection(Of Int32)
                'Get AKA's
                For Each str As String In cPreset.AKAArray_Legacy
                    ' Empty entries are skipped.
                    If str.Length > 0 Then colAKAs.Add(str, str)
                Next
                'Get chapter ID list
                For Each ch As clsChapter In P.Chapters
                    ' The result follows project chapter order. Listed IDs with no matching
                    ' chapter are dropped.
                    If colAKAs.Contains(ch.ID) Then
                        colChIDs.Add(ch.ID, CStr(ch.ID))
                    End If
                Next
                Return colChIDs
            Else
                Return New clsCollection(Of Int32)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function ReadCustomExportFilename(ByVal P As clsProject, ByVal ExportTitle As String) As String
        Try
            'New method
            If P.cPresets.Contains(ExportTitle) Then
                Dim cPreset As clsPreset = P.cPresets.ByKey(ExportTitle)
                Return cPreset.RecipeFilename
            Else
                ' An empty string means no preset of that name exists.
                Return ""
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Sub AddExport(ByVal P As clsProject, ByVal cExp As clsPreset)
        '------------------------------------------
        'Adds the current export to the named export settings with the given name.
        'This is inefficient since every property has to be written.
        '------------------------------------------
        Try
            ' Deleting first lets a save under an existing name replace it. Any error here is
            ' passed on to the caller.
            DeleteCustomExport(P, cExp.Name)

            P.cPresets.Add(cExp, cExp.Name)
            P.QuickSave()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Function DeleteCustomExport(ByVal P As clsProject, ByVal ExportTitle As String) As Boolean
        '---------------------------------------
        'Delete a named export.
        '---------------------------------------
        Try

            P.cPresets.Remove(ExportTitle)
            DeleteCustomExport = True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Module
