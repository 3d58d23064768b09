' Orders rows by the text of column SortCol for sorting. When both cells parse as numbers they are
' compared as numbers; otherwise they are compared as lowercased text. SortOrder Descending
' reverses the result. A Nothing row sorts after every real row in either direction, and two
' Nothing rows are equal.
Imports LibLorbeto.Globals

Namespace CustomControls
Public Class clsRowComparer
    Implements System.Collections.Generic.IComparer(Of clsRow)

    Public SortCol As Integer
    Public SortOrder As SortOrder

    Public Function Compare(ByVal R1 As clsRow, ByVal R2 As clsRow) As Integer Implements IComparer(Of clsRow).Compare
        Try
            If R1 Is Nothing And R2 IsNot Nothing Then
                Return 1
            ElseIf R1 IsNot Nothing And R2 Is Nothing Then
                Return -1
            ElseIf R1 Is Nothing And R2 Is Nothing Then
                Return 0
            End If

            ' SortCol must be a valid cell index in both rows. Otherwise the exception is logged
            ' and rethrown, which aborts the sort.
            Dim C1 As clsCell = R1.Cells(SortCol)
            Dim C2 As clsCell = R2.Cells(SortCol)

            ' The decision is made per pair. For example, "10" against "9" compares numerically
            ' and returns 1 in ascending order. "10a" against "9" compares as text, and "1" sorts
            ' before "9", so it returns -1.
            If IsNumeric(C1.Text) And IsNumeric(C2.Text) Then
                If CDbl(C1.Text) < CDbl(C2.Text) Then
                    If SortOrder = SortOrder.Descending Then
                        Return 1
                    Else
                        Return -1
                    End If
                ElseIf CDbl(C1.Text) = CDbl(C2.Text) Then
                    Return 0
                Else
                    If SortOrder = SortOrder.Descending Then
                        Return -1
                    Else
                        Return 1
                    End If
                End If
            Else
                ' Lowercasing both sides makes the text comparison ignore case. Equal text returns
                ' 0 whatever the direction.
                If C1.Text.ToLower < C2.Text.ToLower Then
                    If SortOrder = SortOrder.Descending Then
                        Return 1
                    Else
                        Return -1
                    End If
                ElseIf C1.Text.ToLower = C2.Text.ToLower Then
                    Return 0
                Else
                    If SortOrder = SortOrder.Descending Then
                        Return -1
                    Else
                        Return 1
                    End If
                End If
            End If
        Catch ex As Exception
            ' The log records which method failed, and the rethrow keeps the failure visible to
            ' the caller of the sort.
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Throw
        End Try
    End Function
End Class
End Namespace
