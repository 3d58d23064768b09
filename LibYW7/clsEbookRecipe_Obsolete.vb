' Holds e-book export settings as named fields in the inherited field store, with each property
' reading its field with a fallback default and writing back under the same name. Export tags live
' apart in a string collection under "Tags", exposed as the collection itself, a semicolon string
' or an array. ConvertFromFile fills the fields from a settings file, sorting the keys by prefix
' into ignored entries, tags, book tags and plain fields.
Imports LibLorbeto
Imports LibLorbeto.Globals
Imports LibLorbeto.XMLClasses
Imports LibLorbeto.XMLKey

Public Class clsEbookRecipe_Obsolete
  'not wasting time on setter validation on this
  Inherits XMLKey.clsBaseKey

  ''' <summary>
  ''' Command-line options returned by MobiParam whenever no MobiParam field is stored; as a public
  ''' instance field it can be changed per recipe, and that changes the fallback.
  ''' </summary>
  Public DefaultMobiParam As String = "--mobi-toc-at-start --input-profile=default --output-profile=kindle " &
                                      "--disable-font-rescaling --change-justification=""justify"" " &
                                      "--mobi-ignore-margins  --toc-filter=""Unnamed"""

  ''' <summary>
  ''' Fallback for EpubParam in the same way; the getter reads it at call time, so a changed value
  ''' shows on the next read.
  ''' </summary>
  Public DefaultEpubParam As String = "--epub-inline-toc --no-svg-cover --epub-version=2 " &
                                      "--input-profile=default --output-profile=tablet --disable-font-rescaling " &
                                      "--no-default-epub-cover --flow-size=260 --change-justification=""justify"" " &
                                      "--toc-filter=""Unnamed"""

  Public Property RecipeTitle As String
    Get
      ' Getters and setters name the field after the property; keep the two identical when
      ' renaming.
      Return cFields.Str("RecipeTitle", "The Book RecipeTitle")
    End Get
    Set(value As String)
      cFields.Str("RecipeTitle") = value
    End Set
  End Property

  Public Sub New()
    'initialize the key list to "EbookRecipe"
    MyBase.New("EbookRecipe")
  End Sub

  Public Property Title As String
    Get
      Return cFields.Str("Title", "The Book Title")
    End Get
    Set(value As String)
      cFields.Str("Title") = value
    End Set
  End Property

  Public Property Author As String
    Get
      Return cFields.Str("Author", "First Last")
    End Get
    Set(value As String)
      cFields.Str("Author") = value
    End Set
  End Property

  Public Property AuthorSort As String
    Get
      Return cFields.Str("AuthorSort", "Last,First")
    End Get
    Set(value As String)
      cFields.Str("AuthorSort") = value
    End Set
  End Property

  Public Property Blurb As String
    Get
      Return cFields.Str("Blurb", "Book Description")
    End Get
    Set(value As String)
      cFields.Str("Blurb") = value
    End Set
  End Property

  Public Property CoverFile As String
    Get
      Return cFields.Str("CoverFile", "")
    End Get
    Set(value As String)
      cFields.Str("CoverFile") = value
    End Set
  End Property

  Public Property EpubISBN As String
    Get
      ' The epub ISBN falls back to "-", while MobiISBN falls back to an empty string.
      Return cFields.Str("EpubISBN", "-")
    End Get
    Set(value As String)
      cFields.Str("EpubISBN") = value
    End Set
  End Property

  Public Property EpubParam As String
    Get
      Return cFields.Str("EpubParam", DefaultEpubParam)
    End Get
    Set(value As String)
      cFields.Str("EpubParam") = value
    End Set
  End Property

  Public Property EpubVarPrefix As String
    Get
      Return cFields.Str("EpubVarPrefix", "epub_")
    End Get
    Set(value As String)
      cFields.Str("EpubVarPrefix") = value
    End Set
  End Property

  Public Property ExcludeEpubTags As String
    Get
      Return cFields.Str("ExcludeEpubTags", "")
    End Get
    Set(value As String)
      cFields.Str("ExcludeEpubTags") = value
    End Set
  End Property

  Public Property ExcludeMobiTags As String
    Get
      Return cFields.Str("ExcludeMobiTags", "")
    End Get
    Set(value As String)
      cFields.Str("ExcludeMobiTags") = value
    End Set
  End Property

  Public Property ExportName As String
    Get
      Return cFields.Str("ExportName", "")
    End Get
    Set(value As String)
      cFields.Str("ExportName") = value
    End Set
  End Property

  Public Property ExportToEpub As Boolean
    Get
      Return cFields.Bool("ExportToEpub", False)
    End Get
    Set(value As Boolean)
      cFields.Bool("ExportToEpub") = value
    End Set
  End Property

  Public Property ExportToMobi As Boolean
    Get
      Return cFields.Bool("ExportToMobi", False)
    End Get
    Set(value As Boolean)
      cFields.Bool("ExportToMobi") = value
    End Set
  End Property

  Public Property Language As String
    Get
      Return cFields.Str("Language", "English")
    End Get
    Set(value As String)
      cFields.Str("Language") = value
    End Set
  End Property

  Public Property MobiISBN As String
    Get
      Return cFields.Str("MobiISBN", "")
    End Get
    Set(value As String)
      cFields.Str("MobiISBN") = value
    End Set
  End Property

  Public Property MobiParam As String
    Get
      Return cFields.Str("MobiParam", DefaultMobiParam)
    End Get
    Set(value As String)
      cFields.Str("MobiParam") = value
    End Set
  End Property

  Public Property MobiVarPrefix As String
    Get
      Return cFields.Str("MobiVarPrefix", "mobi_")
    End Get
    Set(value As String)
      cFields.Str("MobiVarPrefix") = value
    End Set
  End Property

  Public Property OverrideEpubCMDLine As Boolean
    Get
      Return cFields.Bool("OverrideEpubCMDLine", False)
    End Get
    Set(value As Boolean)
      cFields.Bool("OverrideEpubCMDLine") = value
    End Set
  End Property

  Public Property OverrideMobiCMDLine As Boolean
    Get
      Return cFields.Bool("OverrideMobiCMDLine", False)
    End Get
    Set(value As Boolean)
      cFields.Bool("OverrideMobiCMDLine") = value
    End Set
  End Property

  Public Property PubDate As String
    Get
      ' With no stored value the date is today's, formatted in the current culture and computed on
      ' each read, so it changes from day to day until set.
      Return cFields.Str("PubDate", Date.Now.Date.ToString)
    End Get
    Set(value As String)
      cFields.Str("PubDate") = value
    End Set
  End Property

  Public Property Publisher As String
    Get
      Return cFields.Str("Publisher", "Published By")
    End Get
    Set(value As String)
      cFields.Str("Publisher") = value
    End Set
  End Property

  Public Property SeriesName As String
    Get
      Return cFields.Str("SeriesName", "")
    End Get
    Set(value As String)
      cFields.Str("SeriesName") = value
    End Set
  End Property

  Public Property BookTags As String
    Get
      ' This is a single string field, separate from the "Tags" collection behind ExporterTags.
      Return cFields.Str("BookTags", "")
    End Get
    Set(value As String)
      cFields.Str("BookTags") = value
    End Set
  End Property

  Public Property SeriesNumber As String
    Get
      Return cFields.Str("SeriesNumber", "")
    End Get
    Set(value As String)
      cFields.Str("SeriesNumber") = value
    End Set
  End Property

  Public Property TitleSort As String
    Get
      Return cFields.Str("TitleSort", "Book Title,The")
    End Get
    Set(value As String)
      cFields.Str("TitleSort") = value
    End Set
  End Property

  ''' <summary>
  ''' Every tag is followed by a semicolon, including the last, e.g. tags a and b give "a;b;"; no
  ''' tags give "".
  ''' </summary>
  Public Function ExporterTagsDelimited() As String

    Dim col As clsCollection(Of String) = cFields.Collection("Tags")
    Dim tmp As String = ""
    Dim i As String

    For Each i In col
      tmp &= i & ";"

    Next

    Return tmp

  End Function

  Public Function ExporterTagsArray() As String()

    Dim col As clsCollection(Of String) = cFields.Collection("Tags")

    'export tags are stored in a specific collection (stringcollection)
    If col.Count = 0 Then
      ' An empty array rather than Nothing, so callers can loop without a null check.
      Return {}
    Else
      Dim tmp(col.Count - 1) As String
      Dim idx As Integer

      ' The idx - 1 mapping expects the collection to start at index 1, e.g. three tags at indexes
      ' 1 to 3 fill slots 0 to 2.
      For idx = col.FirstIndex To col.LastIndex
        tmp(idx - 1) = col.Item(idx)

      Next

      Return tmp

    End If

  End Function

  Public Property ExporterTags As clsCollection(Of String)
    Get
      ' Returns the stored collection, the same one that the two export methods above read.
      Return cFields.Collection("Tags")
    End Get
    Set(value As clsCollection(Of String))
      cFields.Collection("Tags") = value
    End Set
  End Property

  ''' <summary>
  ''' Loads a settings file and copies its entries into this recipe, returning False only when the
  ''' load fails.
  ''' </summary>
  Public Function ConvertFromFile(Filename As String) As Boolean
    Dim SettingValue As String
    Dim Sett As clsSetting
    Dim mySet As New clsSettings

    ' The tags are cleared before the load, so a failed load still leaves the recipe with no
    ' export tags.
    cFields.Collection("Tags").Clear()

    If mySet.LoadSettings(Filename, True) = True Then
      'should convert!
      RecipeTitle = cFile.FileRootExPath(Filename)
      Key = RecipeTitle

      For Each Entry As DictionaryEntry In mySet.AllSettings
        Sett = CType(Entry.Value, clsSetting)
        SettingValue = Sett.Value.ToString

        ' EXPORTERTAGS_INDEX also starts with EXPORTERTAGS_, so it must be tested first or the
        ' index entry would become a tag; both tests ignore case.
        If Sett.Key.StartsWith("EXPORTERTAGS_INDEX", StringComparison.CurrentCultureIgnoreCase) = True Then
          'ignore

        ElseIf Sett.Key.StartsWith("EXPORTERTAGS_", StringComparison.CurrentCultureIgnoreCase) = True Then

          cFields.Collection("Tags").Add(Sett.Value.ToString, "", Nothing, Nothing)

        ElseIf Sett.Key = "Tags" Then
          BookTags = SettingValue

        Else
          ' Any other key becomes a field of the same name, so a key such as "Author" loads
          ' straight into the matching property as text.
          cFields.Field(Sett.Key, "") = SettingValue
        End If
      Next

      Return True
    Else
      Return False
    End If

  End Function

End Class
