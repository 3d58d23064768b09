' Keeps the settings of one LaTeX export recipe in the base class's field and value stores, and
' builds the LaTeX preamble from them. CreateLatexHeader loads the book size and book style lists
' from their files and joins the entries selected by BookSizeKey and BookStyleKey. The properties
' that take a clsProject return the recipe's own stored flag only while OverrideProjectDefaults is
' True, and otherwise return the project's setting. SetLatexOverrides stores all of them at once
' and switches the override on. ConvertFromFile_Legacy fills the recipe from an older standalone
' file.
Imports LibLorbeto
Imports LibLorbeto.XMLKey
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals


Public Class clsLatexRecipe
       Inherits clsBaseKey


       Public Sub New()
           MyBase.New("LatexRecipe")
       End Sub

#Region "Properties"


       ''' <summary>
       ''' Decides, for every property that takes a clsProject, whether the recipe's stored value or
       ''' the project's value is returned.
       ''' </summary>
       Public Property OverrideProjectDefaults As Boolean
           Get
               Return cFields.Bool("Override")
           End Get
           Set(value As Boolean)
               cFields.Bool("Override") = value
           End Set
       End Property


       ''' <summary>
       ''' Always True; nothing in this class changes it.
       ''' </summary>
       Public ReadOnly Property NewStyle() As Boolean
           Get
               Return True
           End Get
       End Property


       Public Property BookStyleKey As String
           Get
               Return cValues.Value("BookStyleKey")
           End Get
           Set(value As String)
               cValues.Value("BookStyleKey") = value
           End Set
       End Property

       Public Property BookSizeKey As String
           Get
               Return cValues.Value("BookSizeKey")
           End Get
           Set(value As String)
               cValues.Value("BookSizeKey") = value
           End Set
       End Property


       ''' <summary>
       ''' Both lists are reloaded from disk on every call, and a key with no matching entry throws
       ''' ApplicationException instead of producing a partial header.
       ''' </summary>
       Public Function CreateLatexHeader() As String
           cBookSizes.Load(LATEXBOOKSIZES_FILE)
           Dim bookSize As clsLatexBookSize = cBookSizes.ByKey(BookSizeKey)
           If bookSize Is Nothing Then Throw New ApplicationException("You have to set the Latex Book Size in the recipe before you can use it.")
           Dim sizeString As String = bookSize.GetFormattedTemplate(My.Resources.LatexGeometryTemplate)
           cBookStyles.Load(LATEXBOOKSTYLES_FILE)
           Dim bookStyle As clsLatexBookStyle = cBookStyles.ByKey(BookStyleKey)
           If bookStyle Is Nothing Then Throw New ApplicationException("You have to set the Latex Book Style in the recipe before you can use it.")
           Dim styleString As String = bookStyle.GetFormattedTemplate
           ' The style text already ends in CRLF, so the extra CRLF leaves a blank line between
           ' the style part and the geometry part, and \checkandfixthelayout comes last.
           Return styleString & vbCrLf & sizeString & vbCrLf & "\checkandfixthelayout" & vbCrLf
       End Function


       ''' <summary>
       ''' Writes all four flags and the header file together and turns the override on, so from
       ''' then on the properties below return these values instead of the project's.
       ''' </summary>
       Public Sub SetLatexOverrides(UseSingleQuotes As Boolean, SuppressChapterTitles As Boolean, SuppressEarlyPageNums As Boolean, SuppressAuthorAndTitle As Boolean, LatexHeaderFileWithPath As String)
           cFields.Bool("LatexSngQt") = UseSingleQuotes
           cFields.Bool("LatexSupprChapTitles") = SuppressChapterTitles
           cFields.Bool("LatexSupprEarlyPageNum") = SuppressEarlyPageNums
           cFields.Bool("LatexSupprAuthor") = SuppressAuthorAndTitle
           Me.LatexHeaderFile_Legacy = LatexHeaderFileWithPath
           OverrideProjectDefaults = True
       End Sub


       ''' <summary>
       ''' With the override off, the project's DefaultLatexHeader is returned even if
       ''' LatexHeaderFile_Legacy holds a path.
       ''' </summary>
       Public ReadOnly Property CurrentHeaderFile_Legacy(P As clsProject) As String
           Get
               If OverrideProjectDefaults Then
                   Return LatexHeaderFile_Legacy
               Else
                   Return P.DefaultLatexHeader
               End If
           End Get
       End Property


       Public ReadOnly Property LatexSingleQuotes(P As clsProject) As Boolean
           Get
               If OverrideProjectDefaults Then
                   Return cFields.Bool("LatexSngQt")
               Else
                   Return P.LatexSingleQuotes
               End If
           End Get
       End Property

       Public ReadOnly Property LatexSuppressChapterTitles(P As clsProject) As Boolean
           Get
               If OverrideProjectDefaults Then
                   Return cFields.Bool("LatexSupprChapTitles")
               Else
                   Return P.LatexSuppressChapterTitles
               End If
           End Get
       End Property

       Public ReadOnly Property LatexSuppressEarlyPageNums(P As clsProject) As Boolean
           Get
               If OverrideProjectDefaults Then
                   Return cFields.Bool("LatexSupprEarlyPageNum")
               Else
                   Return P.LatexSuppressEarlyPageNums
               End If
           End Get
       End Property


       Public ReadOnly Property LatexSuppressAuthorAndTitle(P As clsProject) As Boolean
           Get
               If OverrideProjectDefaults Then
                   Return cFields.Bool("LatexSupprAuthor")
               Else
                   Return P.LatexSuppressAuthorAndTitle
               End If
           End Get
       End Property


       ''' <summary>
       ''' True as soon as ISBNVar holds at least one character.
       ''' </summary>
       Public ReadOnly Property ReplaceISBNVar As Boolean
           Get
               Return ISBNVar.Length > 0
           End Get
       End Property


       ''' <summary>
       ''' Same test as ReplaceISBNVar, applied to PubVar.
       ''' </summary>
       Public ReadOnly Property ReplacePubVar As Boolean
           Get
               Return PubVar.Length > 0
           End Get
       End Property


       Public Property LatexRecipeTitle As String
           Get
               Return cFields.Str("RecipeTitle", "Recipe Title")
           End Get
           Set(value As String)
               cFields.Str("RecipeTitle") = value
           End Set
       End Property

       Public Property ISBNVar As String
           Get
               Return cFields.Str("ISBNVar")
           End Get
           Set(value As String)
               cFields.Str("ISBNVar") = value
           End Set
       End Property

       Public Property PubVar As String
           Get
               Return cFields.Str("PubVar")
           End Get
           Set(value As String)
               cFields.Str("PubVar") = value
           End Set
       End Property

       Public Property LatexHeaderFile_Legacy As String
           Get
               Return cFields.Str("LatexFile")
           End Get
           Set(value As String)
               cFields.Str("LatexFile") = value
           End Set
       End Property


       Public Property Tags_Legacy() As clsCollection(Of String)
           Get
               Return cFields.Collection("Tags")
           End Get
           Set(value As clsCollection(Of String))
               cFields.Collection("Tags") = value
           End Set
       End Property

       ''' <summary>
       ''' Reading puts a semicolon after every tag, so tags a and b give "a;b;" and no tags give an
       ''' empty string.
       ''' </summary>
       Public Property TagsDelimited_Legacy() As String
           Get
               TagsDelimited_Legacy = ""
               For Each t As String In Tags_Legacy
                   TagsDelimited_Legacy &= t & ";"
               Next
           End Get
           Set(value As String)
               ' Writing first empties the stored tags, then splits on semicolons and drops empty
               ' pieces, so "a;;b;" stores a and b.
               cFields.EraseAllFromCollection("Tags")
               Dim sTmp() As String = value.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
               For Each tg As String In sTmp
                   tg = CompatStd.Replace(tg, ";", "")
                   If tg.Length > 0 Then Tags_Legacy.Add(tg, tg,, Nothing)
               Next
           End Set
       End Property

#End Region


#Region "Methods"


       ''' <summary>
       ''' Returns False on any failure without logging, and fields already set before the failure
       ''' keep their new values.
       ''' </summary>
       Public Function ConvertFromFile_Legacy(Filename As String) As Boolean
           Try
               ' Tags are cleared up front so tags from an earlier load cannot mix with the
               ' imported ones.
               cFields.Collection("Tags").Clear()
               Dim s As String = cFile.ReadUnicodeForcedF(Filename)
               Me.LatexRecipeTitle = cFile.StripBadFileChar(cXML.Extract(s, "Title"))
               ' The key is set to the sanitized title, so the recipe is identified by the same
               ' text that names it.
               Me.Key = Me.LatexRecipeTitle
               Me.ISBNVar = cXML.Extract(s, "ISBNVar")
               Me.PubVar = cXML.Extract(s, "PubVar")
               Me.LatexHeaderFile_Legacy = cXML.Extract(s, "LatexFile")
               ' The old file separates tags with commas; turning them into semicolons lets
               ' TagsDelimited_Legacy split them, so "x,y" becomes tags x and y.
               Me.TagsDelimited_Legacy = CompatStd.Replace(cXML.Extract(s, "Tags"), ",", ";")
               Return True
           Catch ex As Exception
               Return False
           End Try
       End Function


#End Region


   End Class
