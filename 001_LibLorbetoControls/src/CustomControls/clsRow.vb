' Holds one row of the custom grid: an ordered collection of clsCell objects plus row colours,
' font, key, tag and sort and selection state. The first cell doubles as the row's text and icon,
' so Text and ImageKey read and write Cells(0). The Text setter creates that cell when the row is
' empty. The AddCell overloads either build a new clsCell from text, alignment, width or colours,
' or take an existing one. The overloads that build a cell return it, so callers can set more
' properties on it.
Imports LibLorbeto
Imports LibLorbeto.Globals
Namespace CustomControls
Public Class clsRow

    ''' <summary>
    ''' Subitems and Count expose this same collection, so changes through any of them are seen by
    ''' the others.
    ''' </summary>
    Public Cells As New clsCollectionZB(Of clsCell)
    Public FG As Color = Color.Empty
    Public BG As Color = Color.Empty
    Dim mvarFont As Font = Nothing
    Public Index As Integer = -1 'used for sorting
    Public Key As String = ""
    Public Tag As String = ""
    Public Selected As Boolean
    Public DeleteMe As Boolean = False
    Public Bounds As Rectangle
    Public DefaultAlignment As CellAlignment = CellAlignment.None

    ReadOnly Property Count() As Integer
        Get
            Return Cells.Count
        End Get
    End Property

    Property ForeColor() As Color
        Get
            Return FG
        End Get
        Set
            FG = Value
        End Set
    End Property

    Property BackColor() As Color
        Get
            Return BG
        End Get
        Set
            BG = Value
        End Set
    End Property

    ReadOnly Property Subitems() As clsCollectionZB(Of clsCell)
        Get
            Return Cells
        End Get
    End Property

    ''' <summary>
    ''' With no cells, the getter returns vbNullString and the setter does nothing; unlike Text, it
    ''' never creates the first cell.
    ''' </summary>
    Property ImageKey() As String
        Get
            If Cells.Count > 0 Then
                Return Cells(0).IconName
            Else
                Return vbNullString
            End If
        End Get
        Set
            If Cells.Count > 0 Then Cells(0).IconName = Value
        End Set
    End Property

    Property RowFont() As Font
        Get
            Return mvarFont
        End Get
        Set
            mvarFont = Value
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(ByVal strText As String)
        Text = strText
    End Sub
    Public Sub New(ByVal strText As String, ByVal strKey As String)
        Text = strText
        Key = strKey
    End Sub

    Public Sub New(ByVal RowFG As Color, ByVal RowBG As Color)
        FG = RowFG
        BG = RowBG
    End Sub

    Public Sub New(ByVal Cell As clsCell)
        Cells.Add(Cell)
    End Sub
    Public Sub New(ByVal Cell As clsCell, ByVal strKey As String)
        Key = strKey
        Cells.Add(Cell)
    End Sub

    ''' <param name="RowCells">This will be shallow copied into this object's clsRow.Cell collection.
    ''' Object references stored in the new collection will point to the same objects as are referenced in RowCells</param>
    Public Sub New(ByVal RowFG As Color, ByVal RowBG As Color, ByVal RowCells As clsCollection(Of clsCell))
        FG = RowFG
        BG = RowBG
        CopyCells(RowCells)
    End Sub
    ''' <param name="RowCells">This will be shallow copied into this object's clsRow.Cell collection.
    ''' Object references stored in the new collection will point to the same objects as are referenced in RowCells</param>
    Public Sub New(ByVal RowKey As String, ByVal RowFG As Color, ByVal RowBG As Color, ByVal RowCells As clsCollection(Of clsCell))
        FG = RowFG
        BG = RowBG
        Key = RowKey
        CopyCells(RowCells)
    End Sub
    ''' <summary>
    ''' Setting Text on an empty row adds one cell holding the value. On a row that has cells, it
    ''' only overwrites Cells(0).Text and leaves the other cells untouched.
    ''' </summary>
    Property Text() As String
        Get
            If Cells.Count = 0 Then
                Return ""
            Else
                Return Cells(0).Text
            End If
        End Get
        Set
            If Cells.Count = 0 Then
                Cells.Add(New clsCell(Value))
            Else
                Cells(0).Text = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Returns Key; the row stores no separate name.
    ''' </summary>
    Public Function Name() As String
        Return Key
    End Function

    ''' <summary>
    ''' Uses the row's DefaultAlignment, which is None unless a caller has changed it.
    ''' </summary>
    Public Function AddCell(ByVal strContent As String) As clsCell
        Return AddCell(strContent, DefaultAlignment)
    End Function
    ''' <summary>
    ''' This is the only AddCell overload that catches errors. A failure is logged and the new cell
    ''' is still returned, even if it never reached Cells.
    ''' </summary>
    Public Function AddCell(ByVal strContent As String, ByVal Alignment As CellAlignment) As clsCell
        Dim NewC As New clsCell
        Try
            NewC.Text = strContent
            NewC.Alignment = Alignment
            Cells.Add(NewC)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
        Return NewC
    End Function

    Public Function AddCell(ByVal strContent As String, ByVal Alignment As CellAlignment, ByVal Width As Integer) As clsCell
        Dim NewC As New clsCell
        NewC.Text = strContent
        NewC.Alignment = Alignment
        NewC.FixedWidth = Width
        Cells.Add(NewC)
        Return NewC
    End Function


    Public Function AddCell(ByVal strContent As String, ByVal Alignment As CellAlignment, ByVal FG As Color, BG As Color) As clsCell
        Dim NewC As New clsCell
        NewC.Text = strContent
        NewC.Alignment = Alignment
        NewC.FG = FG
        NewC.BG = BG
        Cells.Add(NewC)
        Return NewC
    End Function

    ''' <summary>
    ''' Nothing converts to CellAlignment.None (0), so the given cell's own alignment is overwritten
    ''' with None.
    ''' </summary>
    Public Sub AddCell(ByVal C As clsCell)
        AddCell(C, Nothing)
    End Sub
    ''' <summary>
    ''' The alignment is assigned after the add, replacing whatever alignment C already carried.
    ''' </summary>
    Public Sub AddCell(ByVal C As clsCell, ByVal Alignment As CellAlignment)
        Cells.Add(C)
        C.Alignment = Alignment
    End Sub

    ''' <summary>
    ''' Clears first, so a call replaces the existing cells rather than appending to them.
    ''' </summary>
    Private Sub CopyCells(ByVal colCells As clsCollection(Of clsCell))
        ' Shallow copy of clsCell objects from colCells to this row's Cells collection
        Cells.Clear()
        For Each C As clsCell In colCells
            Cells.Add(C)    'produces a shallow copy... C is a pointer that is still pointing to the same clsCell object in colCells
        Next
    End Sub
End Class
End Namespace
