' Holds a named set of IDs stored as one semicolon-separated string and parses it into an integer
' collection each time the list is read.
Imports LibLorbeto

Public Class clsChIDSet
  Private mvarChids As String = ""

  Public Property Name As String

  Public Sub New(SetName As String, IDs As String)
    mvarChids = IDs
    Name = SetName
  End Sub

  Public Function ID_String() As String

    Return mvarChids

  End Function

  Public Function ChIDString() As String

    Return mvarChids

  End Function

  Public ReadOnly Property ReadOnlyChidList As clsCollection(Of Integer)
    Get

      Dim Arr() As String
      Dim I As String
      Dim C As New clsCollection(Of Integer)

      ' RemoveEmptyEntries drops doubled or trailing separators, so "3;;7;" gives 3 and 7; a
      ' non-numeric entry makes CInt throw, and edits to the returned collection are not stored
      ' back.
      Arr = mvarChids.Split({";"}, StringSplitOptions.RemoveEmptyEntries)

      For Each I In Arr
        C.Add(CInt(I), I, Nothing, Nothing)
      Next

      Return C

    End Get

  End Property

End Class
