''' <summary>
''' Stores one named theme colour with an ID, a description, a foreground flag, the current colour,
''' and the default it started from. The constructor sets Color and DefaultColor to the same value,
''' so DefaultColor keeps the original after Color is changed. NamePlusDesc joins the name and
''' description, giving "MenuFG - Menu text" for example.
''' </summary>
Public Class ThemeItem
    Public ID As Integer
    Private _Name As String
    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property
    Public ReadOnly Property NamePlusDesc As String
        Get
            Return Name & " - " & Desc
        End Get
    End Property
    Public IsFG As Boolean
    Public Color As Drawing.Color
    Public DefaultColor As Drawing.Color
    Private _Desc As String
    Public Property Desc() As String
        Get
            Return _Desc
        End Get
        Set(value As String)
            _Desc = value
        End Set
    End Property
    Public Sub New(NextID As Integer, MyName As String, MyDesc As String, MyColor As Drawing.Color, IsForeground As Boolean)
        ID = NextID
        Name = MyName
        Color = MyColor
        IsFG = IsForeground
        DefaultColor = MyColor
        Desc = MyDesc
    End Sub
End Class
