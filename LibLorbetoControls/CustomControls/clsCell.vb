Namespace CustomControls
''' <summary>
''' One cell of a clsRow. Empty colours and a Nothing font mean the row's or the list's are used.
''' The icon is looked up by IconName in the list's IconResource.
''' </summary>
Public Class clsCell
    Public Text As String = ""
    Public Alignment As CellAlignment = CellAlignment.None
    Public FixedWidth As Integer = 0
    Public FG As Color = Color.Empty
    Public BG As Color = Color.Empty
    Public Font As Font = Nothing
    Public IconName As String = ""

    Public Sub New()
    End Sub
    Public Sub New(ByVal strText As String)
        Text = strText
    End Sub

    Public WriteOnly Property ForeColor() As Color
        Set(ByVal value As Color)
            FG = value
        End Set
    End Property
    Public WriteOnly Property BackColor() As Color
        Set(ByVal value As Color)
            BG = value
        End Set
    End Property

    Public ReadOnly Property HasIcon() As Boolean
        Get
            Return Not String.IsNullOrEmpty(IconName)
        End Get
    End Property

    ''' <summary>
    ''' Nothing when there is no IconResource or it holds no image of that name.
    ''' </summary>
    Public ReadOnly Property Icon() As Image
        Get
            If Not HasIcon OrElse modLocal.IconResource Is Nothing Then Return Nothing
            Try
                Return TryCast(modLocal.IconResource.GetObject(IconName), Image)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
End Class
End Namespace
