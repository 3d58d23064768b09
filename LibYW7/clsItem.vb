' Describes one item record: XML output wraps the base class's fields in ITEM tags, and loading
' clears the record before the base class parses the given XML.
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals
Imports LibLorbeto.XMLClasses

Public Class clsItem
  Inherits XMLClasses.clsBase

  Public Const OpenTag As String = "<ITEM>"
  Public Const CloseTag As String = "</ITEM>"

  Private mvarSceneCount As Integer
  Public Property SceneCount As Integer
    Get
      Return mvarSceneCount
    End Get
    Set(value As Integer)
      mvarSceneCount = value
    End Set
  End Property

  Public AddedToProject As Boolean

  Public Sub Clear()

    MyBase.BaseClear()

  End Sub

  ''' <summary>
  ''' Writes the open tag on its own line, then the base XML, then the close tag without a trailing
  ''' newline; on an exception it logs and returns "".
  ''' </summary>
  Public Function DataAsXML() As String
    Dim SB As System.Text.StringBuilder

    DataAsXML = ""

    Try
      SB = New System.Text.StringBuilder

      SB.AppendLine(vbTab & OpenTag)

      SB.Append(MyBase.BaseDataAsXML())

      SB.Append(vbTab & CloseTag)

      Return SB.ToString

    Catch ex As Exception
      cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)

    End Try

  End Function

  Public Function CreateFromXML(ByVal XMLData As String) As Boolean

    CreateFromXML = False

    Try
      ' Clearing first keeps values from an earlier load from remaining when XMLData lacks those
      ' fields; an exception returns False.
      Clear()

      Return MyBase.BaseCreateFromXML(XMLData)

    Catch ex As Exception
      cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)

    End Try

  End Function

End Class
