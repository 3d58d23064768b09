' Describes an epub export as a keyed record whose properties read and write named fields, with
' empty defaults except Language, which defaults to "English". Setting Name also sets Key, so
' renaming a recipe changes the key it is stored under. Most field names match those of the
' obsolete recipe class, while the ISBN uses a plain "ISBN" field and the dates use two separate
' fields.
Imports LibLorbeto
Imports LibLorbeto.XMLKey

Public Class clsEpubRecipe
  Inherits clsBaseKeyWithArrays

  Public Sub New()
    MyBase.New("EpubRecipe")
  End Sub

  ''' <summary>
  ''' Hides the base Name so that a rename also updates Key; reading just returns the base value.
  ''' </summary>
  Public Overloads Property Name As String
    Get
      Return MyBase.Name
    End Get
    Set(value As String)
      ' Key is set before the base Name, and both receive the same value.
      Key = value
      MyBase.Name = value
    End Set
  End Property

  Public Property Author As String
    Get
      Return cFields.Str("Author", "")
    End Get
    Set(value As String)
      cFields.Str("Author") = value
    End Set
  End Property

  Public Property AuthorSort As String
    Get
      Return cFields.Str("AuthorSort", "")
    End Get
    Set(value As String)
      cFields.Str("AuthorSort") = value
    End Set
  End Property

  Public Property Blurb As String
    Get
      Return cFields.Str("Blurb", "")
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

  Public Property ISBN As String
    Get
      Return cFields.Str("ISBN", "")
    End Get
    Set(value As String)
      cFields.Str("ISBN") = value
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

  Public Property Publisher As String
    Get
      Return cFields.Str("Publisher", "")
    End Get
    Set(value As String)
      cFields.Str("Publisher") = value
    End Set
  End Property

  ''' <summary>
  ''' The legacy date and the ISO date are kept in separate fields, "PubDate" and "PubDateISO";
  ''' setting one does not convert or update the other.
  ''' </summary>
  Public Property PubDate_Legacy As String
    Get
      Return cFields.Str("PubDate", "")
    End Get
    Set(value As String)
      cFields.Str("PubDate") = value
    End Set
  End Property

  Public Property PubDate_ISO8601 As String
    Get
      Return cFields.Str("PubDateISO", "")
    End Get
    Set(value As String)
      cFields.Str("PubDateISO") = value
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
      Return cFields.Str("TitleSort", "")
    End Get
    Set(value As String)
      cFields.Str("TitleSort") = value
    End Set
  End Property

  ''' <summary>
  ''' A plain string field, distinct from ExporterTags, which is the collection stored under "Tags".
  ''' </summary>
  Public Property BookTags As String
    Get
      Return cFields.Str("BookTags", "")
    End Get
    Set(value As String)
      cFields.Str("BookTags") = value
    End Set
  End Property

  Public Property ExporterTags As clsCollection(Of String)
    Get
      Return cFields.Collection("Tags")
    End Get
    Set(value As clsCollection(Of String))
      cFields.Collection("Tags") = value
    End Set
  End Property

End Class
