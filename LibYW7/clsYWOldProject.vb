Imports System.Xml.Linq
Imports LibLorbeto.Globals

''' <summary>
''' What the yW3 and yW4 importers read from an older project file. The file is XML: a root
''' element holding a PROJECT element with the project fields, and the lists CHARACTERS,
''' ITEMS, LOCATIONS, CHAPTERS, SCENES and (yW4) PROJECTNOTES, one element per record. Every
''' field is an element named like the member that holds it; ID lists are the child elements of
''' Scenes, Characters, Items and Locations; flags are True/False or -1/0.
''' </summary>
Public Class clsYWOldProject
    Public Title As String = ""
    Public AuthorName As String = ""
    Public AuthorBio As String = ""
    Public DescText As String = ""
    Public WordCountStart As Integer
    Public WordTarget As Integer
    Public WordTargetStartDate As Date
    Public WordTargetEndDate As Date
    Public EndBeginningChID As Integer
    Public EndMiddleChID As Integer
    Private mvarDeadlineDate(5) As Date
    Private mvarDeadlineStartDate(5) As Date
    Private mvarFieldTitle(4) As String

    Public ReadOnly Property DeadlineDate(Index As Integer) As Date
        Get
            Return mvarDeadlineDate(Index)
        End Get
    End Property

    Public ReadOnly Property DeadlineStartDate(Index As Integer) As Date
        Get
            Return mvarDeadlineStartDate(Index)
        End Get
    End Property

    Public ReadOnly Property FieldTitle(Index As Integer) As String
        Get
            Return mvarFieldTitle(Index)
        End Get
    End Property

    ''' <summary>
    ''' Reads the file and the project fields; returns the root element, or Nothing (logged) when
    ''' the file cannot be read.
    ''' </summary>
    Protected Function LoadRoot(Filename As String) As XElement
        Try
            Dim Root As XElement = XElement.Load(Filename)
            Dim P As XElement = Root.Element("PROJECT")
            If P Is Nothing Then Throw New Exception("No PROJECT element in " & Filename)
            Title = clsYWOldRecord.Str(P, "Title")
            AuthorName = clsYWOldRecord.Str(P, "AuthorName")
            AuthorBio = clsYWOldRecord.Str(P, "AuthorBio")
            DescText = clsYWOldRecord.Str(P, "DescText")
            WordCountStart = clsYWOldRecord.Int(P, "WordCountStart")
            WordTarget = clsYWOldRecord.Int(P, "WordTarget")
            WordTargetStartDate = clsYWOldRecord.Dte(P, "WordTargetStartDate")
            WordTargetEndDate = clsYWOldRecord.Dte(P, "WordTargetEndDate")
            EndBeginningChID = clsYWOldRecord.Int(P, "EndBeginningChID")
            EndMiddleChID = clsYWOldRecord.Int(P, "EndMiddleChID")
            For i As Integer = 1 To 5
                mvarDeadlineDate(i) = clsYWOldRecord.Dte(P, "DeadlineDate" & i)
                mvarDeadlineStartDate(i) = clsYWOldRecord.Dte(P, "DeadlineStartDate" & i)
            Next
            For i As Integer = 1 To 4
                mvarFieldTitle(i) = clsYWOldRecord.Str(P, "FieldTitle" & i)
            Next
            Return Root
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return Nothing
        End Try
    End Function

    Protected Shared Function ReadList(Of T As {clsYWOldRecord, New})(Root As XElement, ListName As String) As List(Of T)
        Dim lst As New List(Of T)
        Dim L As XElement = Root.Element(ListName)
        If L IsNot Nothing Then
            For Each E As XElement In L.Elements
                Dim R As New T
                R.Load(E)
                lst.Add(R)
            Next
        End If
        Return lst
    End Function
End Class

''' <summary>
''' The fields every record of an older project has.
''' </summary>
Public Class clsYWOldRecord
    Public ID As Integer
    Public Title As String = ""
    Public DescText As String = ""
    Public Tags As String = ""
    Public SortOrder As Integer
    Public Unused As Boolean

    Public Overridable Sub Load(E As XElement)
        ID = Int(E, "ID")
        Title = Str(E, "Title")
        DescText = Str(E, "DescText")
        Tags = Str(E, "Tags")
        SortOrder = Int(E, "SortOrder")
        Unused = Bool(E, "Unused")
    End Sub

    Friend Shared Function Str(E As XElement, Name As String) As String
        Dim C As XElement = E.Element(Name)
        If C Is Nothing Then Return ""
        Return C.Value
    End Function

    Friend Shared Function Int(E As XElement, Name As String) As Integer
        Return CInt(Val(Str(E, Name)))
    End Function

    Friend Shared Function Bool(E As XElement, Name As String) As Boolean
        Dim s As String = Str(E, Name).Trim
        Return s = "-1" OrElse s = "1" OrElse s.Equals("True", StringComparison.OrdinalIgnoreCase)
    End Function

    Friend Shared Function Dte(E As XElement, Name As String) As Date
        Dim d As Date
        If Date.TryParse(Str(E, Name), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d
        Return Date.FromOADate(0)
    End Function

    Friend Shared Function IDs(E As XElement, ListName As String) As List(Of Integer)
        Dim lst As New List(Of Integer)
        Dim L As XElement = E.Element(ListName)
        If L IsNot Nothing Then
            For Each C As XElement In L.Elements
                lst.Add(CInt(Val(C.Value)))
            Next
        End If
        Return lst
    End Function
End Class
