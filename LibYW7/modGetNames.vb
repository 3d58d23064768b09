' Builds collections of character, location and item names from a project for proofing, each from
' titles (plus full names for characters) and every alias in AKAArray. All names pass through one
' private helper that trims, filters and de-duplicates them. The public functions rethrow errors
' to the caller, while the helper swallows its own, so one bad name only drops that name.
Imports LibLorbeto

Public Module modGetNames

#Region "Get collection of all character names"
    ''' <summary>
    ''' Characters are the only objects whose FullName is collected as well as their Title, so a
    ''' character can add several entries.
    ''' </summary>
    Public Function AllCharNames(ByVal P As clsProject) As clsCollection(Of String)
        '-----------------------------
        'Used in ProofControl class
        '-----------------------------
        Try
            Dim colNames As New clsCollection(Of String)
            For Each obj As clsCharacter In P.Chars
                AddWord(colNames, obj.Title)
                AddWord(colNames, obj.FullName)
                For Each strName As String In obj.AKAArray
                    AddWord(colNames, strName)
                Next
            Next

            Return colNames
            '---------------
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function AllLocationNames(ByVal P As clsProject) As clsCollection(Of String)
        '-----------------------------
        'Used in ProofControl class
        '-----------------------------
        Try
            Dim colNames As New clsCollection(Of String)
            For Each obj As clsLocation In P.Locations
                AddWord(colNames, obj.Title)
                For Each strName As String In obj.AKAArray
                    AddWord(colNames, strName)
                Next
            Next

            Return colNames
            '---------------
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function AllItemNames(ByVal P As clsProject) As clsCollection(Of String)
        '-----------------------------
        'Used in ProofControl class
        '-----------------------------
        Try
            Dim colNames As New clsCollection(Of String)
            For Each obj As clsItem In P.Items
                AddWord(colNames, obj.Title)
                For Each strName As String In obj.AKAArray
                    AddWord(colNames, strName)
                Next
            Next

            Return colNames
            '---------------
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Sub AddWord(ByVal colWords As clsCollection(Of String), ByVal Word As String)
        '-------------------------
        'A key function which creates a string collection out of all the relevant names.
        'Used for proofing purposes
        '-------------------------
        If String.IsNullOrEmpty(Word) Then Return
        ' Null or empty names are skipped before trimming, because Trim would fail on Nothing.
        Try
            Word = Word.Trim
            ' Names of one character after trimming are dropped, e.g. " J " becomes "J" and is
            ' skipped.
            If Word.Length <= 1 Then Return
            ' The trimmed word is also the key, so "Anna" and " Anna " yield a single entry.
            If colWords.Contains(Word) Then Return
            colWords.Add(Word, Word)
        Catch ex As Exception
            'Not important
        End Try
    End Sub
#End Region
End Module
