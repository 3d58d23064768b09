' Holds four integer border sizes and sums them into vertical and horizontal totals; the second
' constructor copies all four values from another instance.
Namespace MelroRen
Public Class clsBorders
    Public Left As Integer
    Public Right As Integer
    Public Top As Integer
    Public Bottom As Integer
    ''' <summary>
    ''' Top 3 and Bottom 5 give a Height of 8, the combined vertical border.
    ''' </summary>
    Public ReadOnly Property Height() As Integer
        Get
            Dim rtnValue As Integer
            rtnValue = (Me.Bottom + Me.Top)
            Return rtnValue
        End Get
    End Property

    Public ReadOnly Property Width() As Integer
        Get
            Dim rtnValue As Integer
            rtnValue = (Me.Right + Me.Left)
            Return rtnValue
        End Get
    End Property

    Public Sub New()
        'Nothing to do here
    End Sub

    Public Sub New(ByVal Borders As clsBorders)
        Me.Left = Borders.Left
        Me.Right = Borders.Right
        Me.Top = Borders.Top
        Me.Bottom = Borders.Bottom
    End Sub
End Class
End Namespace
