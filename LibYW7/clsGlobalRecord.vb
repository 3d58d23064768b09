' clsGlobalRecord is a keyed record whose properties read and write named values, describing one
' item of a project by owner GUID, local ID and type, plus texts and titles. clsGlobalRecordDB
' stores these records under a composite key from MakeKey, so Contains, ByGUID, Add and Remove
' must all be given the same GUID, local ID and type to refer to one entry.
Imports LibLorbeto
Imports LibLorbeto.XMLKey

Public Class clsGlobalRecord
  Inherits XMLKey.clsBaseKey

  Private Const RecordName As String = "GlobalRec"

  Public Sub New()
    MyBase.New(RecordName)

  End Sub

  Public Sub New(ProjectGUID As String)
    MyBase.New(RecordName)

    ' Stores the owner GUID at construction so that GlobalCharID can be built without a separate
    ' call.
    OwnerGUID = ProjectGUID

  End Sub

  Public Property SeriesCode As String
    Get
      Return cValues.Value("SeriesCode")
    End Get
    Set(value As String)
      cValues.Value("SeriesCode") = value
    End Set
  End Property

  Public Property OwnerGUID As String
    Get
      Return cValues.Value("OwnerGUID")

    End Get
    Set(value As String)
      cValues.Value("OwnerGUID") = value

    End Set
  End Property

  ''' <summary>
  ''' Joins the owner GUID and local ID, e.g. "g1" and "7" give "g1_7"; it lacks the type suffix
  ''' that MakeKey adds, so it is not a DB key.
  ''' </summary>
  Public ReadOnly Property GlobalCharID As String
    Get
      Return OwnerGUID & "_" & LocalID

    End Get
  End Property

  Public Property LocalID As String
    Get
      Return cValues.Value("LocalID")

    End Get
    Set(value As String)
      cValues.Value("LocalID") = value

    End Set
  End Property

  ''' <summary>
  ''' Takes FullTitle, then Name, then ShortName, whichever is first non-empty, and appends " *"
  ''' when there is no ParentKey and then the project title, e.g. Name "Ann", no parent, project
  ''' "Book" gives "Ann * (Book)".
  ''' </summary>
  Public ReadOnly Property DisplayMember As String

    Get
      Dim tmp As String = ""
      Dim tmp2 As String

      If ParentKey.Length = 0 Then
        tmp &= " *"
      End If

      tmp &= " (" & ProjectTitle & ")"

      tmp2 = FullTitle

      If tmp2.Length = 0 Then
        tmp2 = Name
      End If

      If tmp2.Length = 0 Then
        tmp2 = ShortName
      End If

      Return tmp2 & tmp

    End Get

  End Property

  Public Property OwnerType As eRecord_Static
    Get
      ' If reading or converting the stored value throws, the type falls back to eCharacter.
      Try
        Return cValues.Value("Type")
      Catch ex As Exception
        Return eRecord_Static.eCharacter

      End Try
    End Get
    Set(value As eRecord_Static)
      cValues.Value("Type") = value

    End Set
  End Property

  Public Property ProjectTitle As String
    Get
      Return cValues.Value("ProjectTitle")

    End Get
    Set(value As String)
      cValues.Value("ProjectTitle") = value

    End Set
  End Property

  Public Property Bio As String
    Get
      Return cValues.Value("Bio")

    End Get
    Set(value As String)
      cValues.Value("Bio") = value

    End Set
  End Property

  Public Property Desc As String
    Get
      Return cValues.Value("Desc")

    End Get
    Set(value As String)
      cValues.Value("Desc") = value

    End Set
  End Property

  Public Property Notes As String
    Get
      Return cValues.Value("Notes")

    End Get
    Set(value As String)
      cValues.Value("Notes") = value

    End Set
  End Property

  Public Property FullTitle As String
    Get
      Return cValues.Value("FullTitle")

    End Get
    Set(value As String)
      cValues.Value("FullTitle") = value

    End Set
  End Property

  Public Property ShortName As String
    Get
      Return cValues.Value("ShortName")

    End Get
    Set(value As String)
      cValues.Value("ShortName") = value

    End Set
  End Property

  Public Property AKA As String
    Get
      Return cValues.Value("AKA")

    End Get
    Set(value As String)
      cValues.Value("AKA") = value
    End Set
  End Property

  Public Property ParentKey As String
    Get
      Return cValues.Value("ParentKey")

    End Get
    Set(value As String)
      cValues.Value("ParentKey") = value
    End Set
  End Property

End Class

Public Class clsGlobalRecordDB
  Inherits XMLKey.clsBaseKeyDB(Of clsGlobalRecord)

  Public Sub New()
    MyBase.New("GlobalChars")
  End Sub

  ''' <summary>
  ''' Builds the DB key from the GUID, the local ID and the type's numeric value, e.g. "g1", 7 and a
  ''' type of value 0 give "g1_7_0".
  ''' </summary>
  Public Function MakeKey(GUID As String, LocalID As Integer, RecType As eRecord_Static) As String

    Return GUID & "_" & LocalID.ToString & "_" & RecType

  End Function

  Public Function Contains(GUID As String, LocalID As Integer, RecType As eRecord_Static) As Boolean

    Return colData.Contains(MakeKey(GUID, LocalID, RecType))

  End Function

  Public Overloads Function ByGUID(GUID As String, LocalID As Integer, RecType As eRecord_Static) As clsGlobalRecord

    Return colData.ByKey(MakeKey(GUID, LocalID, RecType))

  End Function

  ''' <summary>
  ''' Files the record under the composite key rather than under any key the record holds itself.
  ''' </summary>
  Public Overloads Function Add(cRecord As clsGlobalRecord, GUID As String, LocalID As Integer, RecType As eRecord_Static) As Boolean

    Return MyBase.Add(cRecord, MakeKey(GUID, LocalID, RecType))

  End Function

  Public Function Remove(Guid As String, LocalID As Integer, RecType As eRecord_Static) As Boolean

    Return MyBase.Remove(MakeKey(Guid, LocalID, RecType))

  End Function
End Class
