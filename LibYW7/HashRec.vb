''' <summary>
''' Groups a string word with two integers: an identifier and a count.
''' </summary>
Public Structure HashRec
    Dim VPID As Integer
    Dim Word As String
    Dim Count As Integer
End Structure
