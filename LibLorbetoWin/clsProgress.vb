''' <summary>
''' Progress of a word target. Its callers only create it.
''' </summary>
Public Class clsProgress
End Class
