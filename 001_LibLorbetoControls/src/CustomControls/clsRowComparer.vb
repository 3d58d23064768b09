' Orders clsRow objects by the text of one cell, chosen by SortCol, in the direction given by
' SortOrder. When both cells' texts are numeric, they are compared by value. Otherwise they are
' compared as lowercase text, which ignores case. Failures, such as a SortCol past a row's last
' cell, are logged and rethrown to the sorting caller.
Imports LibLorbeto.Globals
Namespace CustomControls
Public Class clsRowComparer
    Implements IComparer(Of clsRow)

    Public SortCol As Integer
    Public SortOrder As Windows.Forms.SortOrder

    Public Function Compare(R1 As clsRow, R2 As clsRow) As Integer Implements IComparer(Of clsRow).Compare
        Try
            Dim C1, C2 As clsCell
            ' Null rows rank after non-null rows whatever SortOrder says, and two null rows are
            ' equal.
            If R1 Is Nothing And Not R2 Is Nothing Then Return 1
            If Not R1 Is Nothing And R2 Is Nothing Then Return -1
            If R1 Is Nothing And R2 Is Nothing Then Return 0
            C1 = R1.Cells(SortCol)
            C2 = R2.Cells(SortCol)
            ' Both texts must be numeric to compare by number. For "10" against "9", Val gives 10
            ' > 9, so ascending order returns 1, whereas as text "10" would sort first.
            If IsNumeric(C1.Text) And IsNumeric(C2.Text) Then
                If Val(C1.Text) < Val(C2.Text) Then
                    ' Any SortOrder other than Descending, including None, sorts ascending.
                    If SortOrder = Windows.Forms.SortOrder.Descending Then
                        Return 1
                    Else
                        Return -1
                    End If
                ElseIf Val(C1.Text) = Val(C2.Text) Then
                    Return 0
                Else
                    If SortOrder = Windows.Forms.SortOrder.Descending Then
                        Return -1
                    Else
                        Return 1
                    End If
                End If
            Else
                If C1.Text.ToLower < C2.Text.ToLower Then
                    If SortOrder = Windows.Forms.SortOrder.Descending Then
                        Return 1
                    Else
                        Return -1
                    End If
                ElseIf C1.Text.ToLower = C2.Text.ToLower Then
                    Return 0
                Else
                    If SortOrder = Windows.Forms.SortOrder.Descending Then
                        Return -1
                    Else
                        Return 1
                    End If
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            Throw ex
        End Try
    End Function
End Class
End Namespace
