Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  The string resources of LibYW7 (My Project\Resources.resx).
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("LibYW7.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property CSSEbook() As String
            Get
                Return ResourceManager.GetString("CSSEbook", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HtmlHEAD() As String
            Get
                Return ResourceManager.GetString("HtmlHEAD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LatexHeader() As String
            Get
                Return ResourceManager.GetString("LatexHeader", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LatexGeometryTemplate() As String
            Get
                Return ResourceManager.GetString("LatexGeometryTemplate", resourceCulture)
            End Get
        End Property

    End Module
End Namespace
