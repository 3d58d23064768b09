Imports System.Xml.Linq

''' <summary>
''' A version 3 project file (format: see clsYWOldProject).
''' </summary>
Public Class clsYW3Project
    Inherits clsYWOldProject
    ''' <summary>
    ''' Each list starts empty and ImportYW3 replaces it as a whole, so a failed import returns
    ''' before any assignment and leaves the earlier lists as they were.
    ''' </summary>
    Public Chars As New List(Of clsYW3Character)
    Public Items As New List(Of clsYW3Item)
    Public Locations As New List(Of clsYW3Location)
    Public Chapters As New List(Of clsYW3Chapter)
    Public Scenes As New List(Of clsYW3Scene)

    ''' <summary>
    ''' False when the file cannot be read; with WarnUser the reason is also shown.
    ''' </summary>
    Public Function ImportYW3(Filename As String, WarnUser As Boolean) As Boolean
        ' LoadRoot has already copied the PROJECT fields into the inherited members and logged any
        ' failure, so this method only adds the optional message box.
        Dim Root As XElement = LoadRoot(Filename)
        If Root Is Nothing Then
            If WarnUser Then MsgBox("Unable to read " & Filename)
            Return False
        End If
        ' ReadList returns an empty list when a list element is absent, so a file with no ITEMS
        ' element, say, still imports and returns True.
        Chars = ReadList(Of clsYW3Character)(Root, "CHARACTERS")
        Items = ReadList(Of clsYW3Item)(Root, "ITEMS")
        Locations = ReadList(Of clsYW3Location)(Root, "LOCATIONS")
        Chapters = ReadList(Of clsYW3Chapter)(Root, "CHAPTERS")
        Scenes = ReadList(Of clsYW3Scene)(Root, "SCENES")
        Return True
    End Function
End Class

Public Class clsYW3Character
    Inherits clsYWOldRecord
    Public AlternateNames As String = ""
    Public Bio As String = ""
    Public FullName As String = ""
    Public Goals As String = ""
    Public ImageFile As String = ""
    Public Major As Boolean
    Public Notes As String = ""

    ''' <summary>
    ''' The common record fields are loaded first; a missing child gives "" for the strings and
    ''' False for Major, since Str returns "" and Bool only accepts -1, 1 or True.
    ''' </summary>
    Public Overrides Sub Load(E As XElement)
        MyBase.Load(E)
        AlternateNames = Str(E, "AlternateNames")
        Bio = Str(E, "Bio")
        FullName = Str(E, "FullName")
        Goals = Str(E, "Goals")
        ImageFile = Str(E, "ImageFile")
        Major = Bool(E, "Major")
        Notes = Str(E, "Notes")
    End Sub
End Class

Public Class clsYW3Item
    Inherits clsYWOldRecord
    Public ImageFile As String = ""

    Public Overrides Sub Load(E As XElement)
        MyBase.Load(E)
        ImageFile = Str(E, "ImageFile")
    End Sub
End Class

''' <summary>
''' Locations have exactly the item fields, so they use the Load inherited from clsYW3Item.
''' </summary>
Public Class clsYW3Location
    Inherits clsYW3Item
End Class

Public Class clsYW3Chapter
    Inherits clsYWOldRecord
    ''' <summary>
    ''' Scene IDs are kept in the order of the file, and that position is the chapter's scene order.
    ''' </summary>
    Private colScIDs As New List(Of Integer)

    Public Overrides Sub Load(E As XElement)
        MyBase.Load(E)
        ' Each child of the Scenes element becomes one ID through Val, so a non-numeric entry
        ' gives 0.
        colScIDs = IDs(E, "Scenes")
    End Sub

    Public ReadOnly Property SceneCount As Integer
        Get
            Return colScIDs.Count
        End Get
    End Property

    ''' <summary>
    ''' Scenes are numbered from 1.
    ''' </summary>
    Public Function SceneIDByIndex(Index As Integer) As Integer
        ' Index 1 reads list position 0; an index of 0 or above SceneCount raises
        ' ArgumentOutOfRangeException.
        Return colScIDs(Index - 1)
    End Function
End Class

Public Class clsYW3Scene
    Inherits clsYWOldRecord
    ''' <summary>
    ''' This is the owning chapter's ID, and it is 0 when the element is missing or not numeric.
    ''' </summary>
    Public BelongsToChID As Integer
    Public Conflict As String = ""
    Public Goal As String = ""
    Public Outcome As String = ""
    Public Notes As String = ""
    Public ImageFile As String = ""
    Public TextRTF As String = ""
    Public Day_Renamed As Integer
    Public Hour_Renamed As Integer
    Public Minute_Renamed As Integer
    Public LastsDays As Integer
    Public LastsHours As Integer
    Public LastsMinutes As Integer
    Public ReactionScene As Boolean
    Public SubPlot As Boolean
    Public Status As Integer
    Public ViewPointID As Integer
    ''' <summary>
    ''' There are five slots so that Field can use 1 to 4 directly; slot 0 is never loaded and stays
    ''' 0.
    ''' </summary>
    Private mvarField(4) As Integer
    ''' <summary>
    ''' These lists are Nothing until Load runs, so the count properties and ByIndex functions below
    ''' need Load to have run first.
    ''' </summary>
    Private colCharIDs, colItemIDs, colLocIDs As List(Of Integer)

    Public Overrides Sub Load(E As XElement)
        MyBase.Load(E)
        BelongsToChID = Int(E, "BelongsToChID")
        Conflict = Str(E, "Conflict")
        Goal = Str(E, "Goal")
        Outcome = Str(E, "Outcome")
        Notes = Str(E, "Notes")
        ImageFile = Str(E, "ImageFile")
        TextRTF = Str(E, "TextRTF")
        Day_Renamed = Int(E, "Day_Renamed")
        Hour_Renamed = Int(E, "Hour_Renamed")
        Minute_Renamed = Int(E, "Minute_Renamed")
        LastsDays = Int(E, "LastsDays")
        LastsHours = Int(E, "LastsHours")
        LastsMinutes = Int(E, "LastsMinutes")
        ReactionScene = Bool(E, "ReactionScene")
        SubPlot = Bool(E, "SubPlot")
        Status = Int(E, "Status")
        ViewPointID = Int(E, "ViewPointID")
        ' The elements Field1 to Field4 are read, e.g. <Field2>3</Field2> makes Field(2) return 3.
        For i As Integer = 1 To 4
            mvarField(i) = Int(E, "Field" & i)
        Next
        colCharIDs = IDs(E, "Characters")
        colItemIDs = IDs(E, "Items")
        colLocIDs = IDs(E, "Locations")
    End Sub

    ''' <summary>
    ''' The four scene fields, 1 to 4.
    ''' </summary>
    Default Public ReadOnly Property Field(Index As Integer) As Integer
        Get
            ' Index 0 returns 0, and an index of 5 or more raises IndexOutOfRangeException.
            Return mvarField(Index)
        End Get
    End Property

    Public ReadOnly Property CharCount As Integer
        Get
            Return colCharIDs.Count
        End Get
    End Property

    Public ReadOnly Property ItemCount As Integer
        Get
            Return colItemIDs.Count
        End Get
    End Property

    Public ReadOnly Property LocationCount As Integer
        Get
            Return colLocIDs.Count
        End Get
    End Property

    ''' <summary>
    ''' Indexing starts at 1, as in clsYW3Chapter.SceneIDByIndex, so CharIDByIndex(1) is the first
    ''' child of the Characters element.
    ''' </summary>
    Public Function CharIDByIndex(Index As Integer) As Integer
        Return colCharIDs(Index - 1)
    End Function

    Public Function ItemIDByIndex(Index As Integer) As Integer
        Return colItemIDs(Index - 1)
    End Function

    Public Function LocationIDByIndex(Index As Integer) As Integer
        Return colLocIDs(Index - 1)
    End Function
End Class
