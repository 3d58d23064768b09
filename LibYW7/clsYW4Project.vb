Imports System.Xml.Linq

''' <summary>
''' A version 4 project file: the yW3 layout (see clsYWOldProject) plus project notes, the author's
''' bio, the project description, the act ends and the field titles.
''' </summary>
Public Class clsYW4Project
    Inherits clsYWOldProject
    ''' <summary>
    ''' These fields use the yW4 record types, so ReadList builds yW4 objects even though they load
    ''' exactly like their yW3 bases.
    ''' </summary>
    Public Chars As New List(Of clsYW4Character)
    Public Items As New List(Of clsYW4Item)
    Public Locations As New List(Of clsYW4Location)
    Public Chapters As New List(Of clsYW4Chapter)
    Public Scenes As New List(Of clsYW4Scene)
    Public Notes As New List(Of clsYW4Note)

    ''' <summary>
    ''' There is no message box here, unlike ImportYW3; a failure is only logged by LoadRoot and
    ''' reported by returning False.
    ''' </summary>
    Public Function ImportYW4(Filename As String) As Boolean
        Dim Root As XElement = LoadRoot(Filename)
        If Root Is Nothing Then Return False
        Chars = ReadList(Of clsYW4Character)(Root, "CHARACTERS")
        Items = ReadList(Of clsYW4Item)(Root, "ITEMS")
        Locations = ReadList(Of clsYW4Location)(Root, "LOCATIONS")
        Chapters = ReadList(Of clsYW4Chapter)(Root, "CHAPTERS")
        Scenes = ReadList(Of clsYW4Scene)(Root, "SCENES")
        ' Each note loads only the common record fields of clsYWOldRecord.
        Notes = ReadList(Of clsYW4Note)(Root, "PROJECTNOTES")
        Return True
    End Function
End Class

''' <summary>
''' The yW4 record classes add no members, so each one reads the same elements as its yW3 base.
''' </summary>
Public Class clsYW4Character
    Inherits clsYW3Character
End Class

Public Class clsYW4Item
    Inherits clsYW3Item
End Class

Public Class clsYW4Location
    Inherits clsYW3Location
End Class

Public Class clsYW4Chapter
    Inherits clsYW3Chapter
End Class

Public Class clsYW4Scene
    Inherits clsYW3Scene
End Class

Public Class clsYW4Note
    Inherits clsYWOldRecord
End Class
