' Stores one export preset: the chapters, tag and ebook or LaTeX recipe to use, plus stylesheet
' and format switches, kept in the base class's field stores under the PROJECTEXP element name.
' Some getters depend on a companion switch, so ActiveTag and ChapterSetKey read as empty while
' UseTags or UseChapterSet is off, even though their setters always store the value. The default
' EpubRecipe property and ChapterSet resolve the stored keys in a given project's collections.
' DataAsXML and CreateFromXML round-trip the base data together with a legacy semicolon-separated
' chapter list and the title.
Imports LibLorbeto
Imports LibLorbeto.Globals
Imports LibLorbeto.XMLKey

Public Class clsPreset
    Inherits clsBaseKey


    ''' <summary>
    ''' Holds the stylesheet text read from disk; in this class only the CSSFile setter fills it.
    ''' </summary>
    Private mvarCSSContent As String
    Private mvarAKA_Legacy As String               'list of ToC ChapterIDs, as a string, unprotected by CDATA, Use colCSV for other purposes

    Public Sub New()
        MyBase.New("PROJECTEXP")
    End Sub

    Public ReadOnly Property CSS As String
        Get
            ' Falls back to the built-in ebook stylesheet whenever custom CSS is off or no file
            ' content has been loaded, so an empty custom value is never returned.
            If UseCustomCSS Then
                If mvarCSSContent IsNot Nothing AndAlso mvarCSSContent.Length > 0 Then
                    Return mvarCSSContent
                Else
                    Return My.Resources.CSSEbook
                End If
            Else
                Return My.Resources.CSSEbook
            End If
        End Get
    End Property
    Public Property ActiveTag As String
        Get
            If UseTags Then
                Return cFields.Str("ActiveTag")
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            cFields.Str("ActiveTag") = value
        End Set
    End Property
    Public Property UseTags As Boolean
        Get
            Return cFields.Bool("UseTags")
        End Get
        Set(value As Boolean)
            cFields.Bool("UseTags") = value
        End Set
    End Property
    Public Property UseChapterSet As Boolean
        Get
            Return cFields.Bool("UseChapters")
        End Get
        Set(value As Boolean)
            cFields.Bool("UseChapters") = value
        End Set
    End Property
    ''' <summary>
    ''' This is the default property, so indexing a preset with a project yields the ebook recipe
    ''' found under EbookRecipeKey.
    ''' </summary>
    Default Public ReadOnly Property EpubRecipe(p As clsProject) As clsEpubRecipe
        Get
            Return p.cEpubRecipes.ByKey(EbookRecipeKey)
        End Get
    End Property

    Public ReadOnly Property ChapterSet(P As clsProject) As clsChIDSet
        Get
            ' With no chapter set chosen, a new set holding every active chapter ID of the project
            ' is built on each call rather than stored.
            If UseChapterSet Then
                Return P.colChapterSets.ByKey(ChapterSetKey)
            Else
                Return New clsChIDSet("All Active Chapters", P.AllActiveChapterIDsString)
            End If
        End Get
    End Property
    Public ReadOnly Property LEGACY_colPickedChIDs As clsCollection(Of Integer)
        Get
            Dim Ar() As String, I As Integer, S As String
            LEGACY_colPickedChIDs = New clsCollection(Of Integer)
            ' A missing legacy string gives an empty collection. Empty pieces are dropped, so
            ' "3;;7;" yields two entries, each passed as both of the first two arguments of Add.
            If mvarAKA_Legacy Is Nothing Then Exit Property
            Ar = mvarAKA_Legacy.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)

            For I = 0 To Ar.Length - 1
                S = Ar(I)
                LEGACY_colPickedChIDs.Add(S,S,Nothing,Nothing)
            Next I
        End Get
    End Property

    Public Property RecipeFilename As String
        Get
            Return Fields("ExporterFilename")
        End Get
        Set(Value As String)
            Fields("ExporterFilename") = Value
        End Set
    End Property
    Public Property UseCustomCSS As Boolean
        Get
            Return cFields.Bool("CustomCSS")
        End Get
        Set(value As Boolean)
            cFields.Bool("CustomCSS") = value
        End Set
    End Property
    Public Property CSSFile As String
        Get
            Return Fields("CSSFile")
        End Get
        Set(value As String)
            Fields("CSSFile") = value
            ' Setting the path reads the file at once, so CSS reflects the file as it was when
            ' assigned, not later edits to it.
            mvarCSSContent = cFile.ReadUnicodeForcedF(value)
        End Set
    End Property
    Public Property ChapterSetKey As String
        Get
            If UseChapterSet Then
                Return Fields("ChapterSetKey")
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            Fields("ChapterSetKey") = value
        End Set
    End Property

    Public Property EbookRecipeKey As String
        Get
            Return Fields("EpubExporter")
        End Get
        Set(value As String)
            Fields("EpubExporter") = value
        End Set
    End Property
    Public Property LatexRecipeKey As String
        Get
            Return Fields("LatexExporter")
        End Get
        Set(value As String)
            Fields("LatexExporter") = value
        End Set
    End Property
    Public Property ExportMobiOverride As Boolean
        Get
            Return Bools("ExportMobi")
        End Get
        Set(value As Boolean)
            Bools("ExportMobi") = value
        End Set
    End Property
    Public Property ExportEpubOverride As Boolean
        Get
            Return Bools("ExportEpub")
        End Get
        Set(value As Boolean)
            Bools("ExportEpub") = value
        End Set
    End Property
    Public Property LEGACY_ChIDsSemiColonSeparated As String               'list of ToC ChapterIDs, as a string, unprotected by CDATA
        'Deprecated for semicolon separated list of titles, protected with CDATA
        Get
            Return mvarAKA_Legacy
        End Get
        Set
            mvarAKA_Legacy = value
        End Set
    End Property
    Public ReadOnly Property AKAArray_Legacy As String()
        Get
            ' Returns an empty array rather than Nothing when no legacy list exists, and splits
            ' the same way as LEGACY_colPickedChIDs.
            If mvarAKA_Legacy Is Nothing Then Return New String() {}
            Return mvarAKA_Legacy.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
        End Get
    End Property
    Public Overrides Function DataAsXML() As String
        ' On any failure the error is logged and an empty string is returned, because the result
        ' is assigned only after the whole element is built.
        DataAsXML = ""
        Try
            Dim SB As New System.Text.StringBuilder
            SB.AppendLine(vbTab & OpenTag)
            SB.Append(BaseDataAsXML)
            SB.AppendLine(cXML.EncloseCData(mvarAKA_Legacy, "AKA"))
            SB.AppendLine(cXML.EncloseCData(Name, "Title"))
            SB.AppendLine(vbTab & CloseTag)
            DataAsXML = SB.ToString
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function

    Public Overrides Function CreateFromXML(XMLData As String) As Boolean
        MyBase.CreateFromXML(XMLData)
        Dim S As String = ""
        mvarAKA_Legacy = cXML.ExtractCData(XMLData, "AKA")  'Holds long string of semicolon separated ChIDs in each UseSetting object, use AKAarray() for retrieval
        S = cXML.ExtractCData(XMLData, "Title")
        ' A Name that is already set wins over the stored title. Key is replaced by the title when
        ' it is empty or still equals the compatibility ID in text form.
        If Name.Length = 0 Then Name = S
        If Key = "" Or Key = ID_Compat.ToString Then Key = S
        ' True is returned whatever the base parse reported.
        CreateFromXML = True
    End Function
End Class
