' Represents one grid row as a Control, so it carries colours, font and text; its content is a
' zero-based collection of cells. Text and ImageKey read and write the first cell, and setting
' Text on an empty row creates that cell. Index and Key are filled in by the owning clsGridRows,
' which renumbers Index. Key is what Name returns and what keyed lookups use. The AddCell
' overloads differ in alignment defaults and in whether errors are logged or thrown.
Option strict on
Option Explicit On
Imports System
Imports System.Reflection

Imports LibLorbeto.Globals

Namespace CustomControls
Public Class clsRow
    Inherits System.Windows.Forms.Control


    ''' <summary>
    ''' The position of a cell in this collection is its column number; clsRowComparer reads cells
    ''' by that position.
    ''' </summary>
    Public Cells As New LibLorbeto.clsCollectionZB(Of clsCell)
    Public FG As Color = Color.Empty
    Public BG As Color = Color.Empty
    ''' <summary>
    ''' -1 means the row has not yet been placed in a clsGridRows; Add then assigns it the last
    ''' position.
    ''' </summary>
    Public Index As Integer = -1
    Public Key As String = ""
    Public Selected As Boolean
    Public DeleteMe As Boolean = False
    ''' <summary>
    ''' Only the single-argument AddCell(String) applies this; AddCell(clsCell) uses
    ''' CellAlignment.None instead.
    ''' </summary>
    Public DefaultAlignment As CellAlignment = CellAlignment.None
    Public ReadOnly Property Count() As Integer
        Get
            Return Me.Cells.Count
        End Get
    End Property
    ''' <summary>
    ''' The setter also stores the colour in FG. Constructors that assign FG directly leave the base
    ''' ForeColor unchanged, so the two can differ.
    ''' </summary>
    Public Overrides Property ForeColor() As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal value As Color)
            FG = value
            MyBase.ForeColor = value
        End Set
    End Property
    Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As Color)
            BG = value
            MyBase.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Each cell is recoloured first and then the row itself, which also updates BG through the
    ''' BackColor setter.
    ''' </summary>
    Public Sub SetRowBG(ByVal Colour As Color)
        For Each Cel As clsCell In Me.Cells
            Cel.BackColor = Colour
        Next
        BackColor = Colour
    End Sub

    Public Sub SetRowFG(ByVal Colour As Color)
        For Each Cel As clsCell In Me.Cells
            Cel.ForeColor = Colour
        Next
        ForeColor = Colour
    End Sub

    Public ReadOnly Property Subitems() As LibLorbeto.clsCollectionZB(Of clsCell)
        Get
            Return Me.Cells
        End Get
    End Property


    Public Overloads Property ImageKey() As String
        Get
            If Me.Cells.Count() > 0 Then
                Return Me.Cells(0).IconName
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            If Me.Cells.Count() > 0 Then
                Me.Cells(0).IconName = value
            End If
        End Set
    End Property

    Public Property RowFont() As Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal NewFont As Font)
            MyBase.Font = NewFont
        End Set
    End Property

    ''' <summary>
    ''' Setting a control's Font to Nothing removes any local font, so the row takes the font of its
    ''' parent.
    ''' </summary>
    Public Sub New()
        Font = Nothing
    End Sub
    Public Sub New(ByVal strText As String)
        Font = Nothing
        Text = strText
    End Sub
    Public Sub New(ByVal strText As String, ByVal strKey As String)
        Font = Nothing
        Text = strText
        Key = strKey
    End Sub

    Public Sub New(ByVal RowFG As Color, ByVal RowBG As Color)
        Font = Nothing
        FG = RowFG
        BG = RowBG
    End Sub

    Public Sub New(ByVal Cell As clsCell)
        Font = Nothing
        Me.Cells.Add(Cell)
    End Sub
    Public Sub New(ByVal Cell As clsCell, ByVal strKey As String)
        Font = Nothing
        Key = strKey
        Me.Cells.Add(Cell)
    End Sub
    Public Sub New(ByVal RowFG As Color, ByVal RowBG As Color, ByVal RowCells As LibLorbeto.clsCollection(Of clsCell))
        Font = Nothing
        FG = RowFG
        BG = RowBG
        CopyCells(RowCells)
    End Sub
    Public Sub New(ByVal RowKey As String, ByVal RowFG As Color, ByVal RowBG As Color, ByVal RowCells As LibLorbeto.clsCollection(Of clsCell))
        Font = Nothing
        FG = RowFG
        BG = RowBG
        Key = RowKey
        CopyCells(RowCells)
    End Sub
    ''' <summary>
    ''' The row's text is the first cell's text. An empty row reads as an empty string, and
    ''' assigning a value creates cell 0.
    ''' </summary>
    Public Overrides Property [Text]() As String
        Get
            If Me.Cells.Count() = 0 Then
                Return ""
            Else
                Return Me.Cells(0).Text
            End If
        End Get
        Set(ByVal value As String)
            If Me.Cells.Count() = 0 Then
                Me.Cells.Add(New clsCell(value))
            Else
                Me.Cells(0).Text = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' This returns Key rather than Control.Name, so clsListPos can find rows by the same key the
    ''' collection uses.
    ''' </summary>
    Public Function Name() As String
        Return Me.Key

    End Function


    Public Function AddCell(ByVal strContent As String) As clsCell

        Return AddCell(strContent, DefaultAlignment)

    End Function
    ''' <summary>
    ''' Any exception is logged through cLog and the cell is still returned. If the add failed, that
    ''' cell is not in Cells.
    ''' </summary>
    Public Function AddCell(ByVal strContent As String, ByVal Alignment As CellAlignment) As clsCell
        Dim Cell As New clsCell
        Try
            Cell.Text = strContent
            Cell.Alignment = Alignment
            Me.Cells.Add(Cell)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
        Return Cell
    End Function
    ''' <summary>
    ''' Unlike the two-argument form, this and the following overloads let exceptions reach the
    ''' caller.
    ''' </summary>
    Public Function AddCell(ByVal strContent As String, ByVal Alignment As CellAlignment, ByVal Width As Integer) As clsCell
        Dim Cell As New clsCell
        Cell.Text = strContent
        Cell.Alignment = Alignment
        Cell.FixedWidth = Width
        Me.Cells.Add(Cell)
        Return Cell
    End Function
    Public Function AddCell(ByVal strContent As String, ByVal Alignment As CellAlignment, ByVal FG As Color, ByVal BG As Color) As clsCell
        Dim Cell As New clsCell
        Cell.Text = strContent
        Cell.Alignment = Alignment
        Cell.FG = FG
        Cell.BG = BG
        Me.Cells.Add(Cell)
        Return Cell
    End Function

    Public Sub AddCell(ByVal C As clsCell)
        AddCell(C, CellAlignment.None)
    End Sub
    ''' <summary>
    ''' The cell is added before its alignment is set, so whatever alignment it carried beforehand
    ''' is overwritten.
    ''' </summary>
    Public Sub AddCell(ByVal C As clsCell, ByVal Alignment As CellAlignment)
        Me.Cells.Add(C)
        C.Alignment = Alignment
    End Sub
    ''' <summary>
    ''' Existing cells are discarded first, then the given cells are added in enumeration order.
    ''' </summary>
    Private Sub CopyCells(ByVal colCells As LibLorbeto.clsCollection(Of clsCell))
        Me.Cells.Clear()
        For Each C As clsCell In colCells
            Me.Cells.Add(C)
        Next
    End Sub
End Class

End Namespace
