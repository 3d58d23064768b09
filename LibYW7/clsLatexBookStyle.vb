' Stores a LaTeX book style's class line and style header as named values, and joins them into the
' text that opens the generated LaTeX header.
Imports LibLorbeto.XMLKey
Imports LibLorbeto.Globals

Public Class clsLatexBookStyle
    Inherits clsBaseKey


    Public Sub New()
        MyBase.New("BookStyle")
    End Sub


#Region "Properties"


    Public Property ClassString As String
        Get
            Return cValues.Value("Class")
        End Get
        Set(value As String)
            cValues.Value("Class") = value
        End Set
    End Property

    Public Property StyleHeader As String
        Get
            Return cValues.Value("StyleHeader")
        End Get
        Set(value As String)
            cValues.Value("StyleHeader") = value
        End Set
    End Property


#End Region


#Region "Methods"


    ''' <summary>
    ''' Each part is followed by CRLF, so "A" and "B" give "A", CRLF, "B", CRLF.
    ''' </summary>
    Public Function GetFormattedTemplate() As String
        Return Me.ClassString & vbCrLf & Me.StyleHeader & vbCrLf
    End Function


#End Region

End Class
