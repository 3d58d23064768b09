Imports LibLorbeto

''' <summary>
''' An export preset under its older names: it reads and writes the clsPreset it stands for, so a
''' preset saved through it is an ordinary project preset.
''' </summary>
Public Class clsExport
    ''' <summary>
    ''' Every property below reads and writes this object directly, so a change made through
    ''' clsExport is a change to the same clsPreset that was passed to New(P).
    ''' </summary>
    Public ReadOnly Preset As clsPreset

    ''' <summary>
    ''' Wraps a new clsPreset of its own rather than one from a project's list.
    ''' </summary>
    Public Sub New()
        Preset = New clsPreset
    End Sub

    Public Sub New(P As clsPreset)
        Preset = P
    End Sub

    ''' <summary>
    ''' Lets a clsExport be passed wherever a clsPreset is expected; the wrapped object itself is
    ''' returned, and converting Nothing throws a NullReferenceException.
    ''' </summary>
    Public Shared Widening Operator CType(E As clsExport) As clsPreset
        Return E.Preset
    End Operator

    Public Property Title As String
        Get
            Return Preset.Name
        End Get
        Set(value As String)
            Preset.Name = value
        End Set
    End Property

    Public Property EbookExporter As String
        Get
            Return Preset.EbookRecipeKey
        End Get
        Set(value As String)
            Preset.EbookRecipeKey = value
        End Set
    End Property

    Public Property LatexExporter As String
        Get
            Return Preset.LatexRecipeKey
        End Get
        Set(value As String)
            Preset.LatexRecipeKey = value
        End Set
    End Property

    Public Property ExporterFilename As String
        Get
            Return Preset.RecipeFilename
        End Get
        Set(value As String)
            Preset.RecipeFilename = value
        End Set
    End Property

    Public Property ExportMobiOverride As Boolean
        Get
            Return Preset.ExportMobiOverride
        End Get
        Set(value As Boolean)
            Preset.ExportMobiOverride = value
        End Set
    End Property

    Public Property ExportEpubOverride As Boolean
        Get
            Return Preset.ExportEpubOverride
        End Get
        Set(value As Boolean)
            Preset.ExportEpubOverride = value
        End Set
    End Property

    ''' <summary>
    ''' The chapter IDs of the preset, e.g. "3;7;".
    ''' </summary>
    Public Property ChIDsSemiColonSeparated As String
        Get
            Return Preset.LEGACY_ChIDsSemiColonSeparated
        End Get
        Set(value As String)
            Preset.LEGACY_ChIDsSemiColonSeparated = value
        End Set
    End Property

    Public ReadOnly Property AKAArray As String()
        Get
            Return Preset.AKAArray_Legacy
        End Get
    End Property
End Class

''' <summary>
''' The project's presets as clsExport, numbered 1, 2, 3... in preset order.
''' </summary>
Public Class clsExports
    Implements IEnumerable(Of clsExport)

    ''' <summary>
    ''' Index i holds the wrapper for preset number i + 1.
    ''' </summary>
    Private ReadOnly colExports As New List(Of clsExport)

    ''' <summary>
    ''' The wrappers are built only here, so presets added to the list afterwards are not seen until
    ''' a new clsExports is made.
    ''' </summary>
    Public Sub New(Presets As XMLKey.clsBaseKeyDB(Of clsPreset))
        For Each P As clsPreset In Presets
            colExports.Add(New clsExport(P))
        Next
    End Sub

    ''' <summary>
    ''' The number of the preset with that title, or 0 when there is none.
    ''' </summary>
    Public Function IDByTitle(Title As String, Optional MatchCase As Boolean = True) As Integer
        ' A linear scan where the first match wins, so duplicate titles give the lowest number;
        ' with titles "A","B", IDByTitle("b", False) matches index 1 and returns 2.
        For i As Integer = 0 To colExports.Count - 1
            If String.Compare(colExports(i).Title, Title, Not MatchCase) = 0 Then Return i + 1
        Next
        Return 0
    End Function

    ''' <summary>
    ''' The ID is 1-based, so 0, the "not found" result of IDByTitle, or any value above the count
    ''' throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Function ByID(ID As Integer) As clsExport
        Return colExports(ID - 1)
    End Function

    Public Function GetEnumerator() As IEnumerator(Of clsExport) Implements IEnumerable(Of clsExport).GetEnumerator
        Return colExports.GetEnumerator
    End Function

    ''' <summary>
    ''' The non-generic form that IEnumerable requires walks the same list.
    ''' </summary>
    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return colExports.GetEnumerator
    End Function
End Class
