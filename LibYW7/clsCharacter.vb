' Holds one character record and turns it to and from a CHARACTER XML fragment: whether the
' character is major, their biography, goals and full name, plus counts that callers fill in. The
' text fields go out as CDATA and come back through matching extract calls, alongside whatever the
' inherited clsBase reads and writes. The scene and word counts are plain holders that are neither
' serialized nor reset by Clear. AllKnownNames and RolesArray derive lists from the stored names
' and from the Roles field in cFields.
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals
Imports LibLorbeto.XMLClasses
Imports LibLorbeto

Public Class clsCharacter
   Inherits LibLorbeto.XMLClasses.clsBase

   Public Const OpenTag As String = "<CHARACTER>"
   Public Const CloseTag As String = "</CHARACTER>"
   Public Const MyType As eRecord = eRecord.eCharacter
   Private mvarMajor As Boolean
   Private mvarBio As String = ""
   Public Const ObjectName As String = "Character"
   Public AddedToProject As Boolean
   Private mvarGoals As String = ""

   Public Property Major() As Boolean
      Get
         Major = mvarMajor
      End Get
      Set(ByVal value As Boolean)
         mvarMajor = value

      End Set
   End Property

   ''' <summary>
   ''' This class does nothing with the scene and word counts beyond get and set, so callers must
   ''' fill them in.
   ''' </summary>
   Public Property SceneCount() As Integer
      Get
         Return mvarSceneCount
      End Get
      Set(ByVal value As Integer)
         mvarSceneCount = value
      End Set
   End Property

   Public Property VPSceneCount() As Integer
      Get
         Return mvarVPSceneCount
      End Get
      Set(ByVal value As Integer)
         mvarVPSceneCount = value
      End Set
   End Property
   ''' <summary>
   ''' Order is full name if any, then title (always, even if empty), then each non-empty alias.
   ''' Duplicates are kept, so a full name equal to the title appears twice.
   ''' </summary>
   Public Overrides ReadOnly Property AllKnownNames As List(Of String)
      Get
         Dim rVal As New List(Of String)
         If FullName.Length > 0 Then
            rVal.Add(FullName)
         End If
         rVal.Add(Title)
         For Each aka In AKAArray()
            If aka.Length > 0 Then
               rVal.Add(aka)
            End If
         Next
         Return rVal
      End Get
   End Property

   Public Property VPSceneCountUnused() As Integer
      Get
         Return mvarVPSceneCountUnused
      End Get
      Set(ByVal value As Integer)
         mvarVPSceneCountUnused = value
      End Set
   End Property

   Public Property WordCount() As Integer
      Get
         Return mvarWordCount
      End Get
      Set(ByVal value As Integer)
         mvarWordCount = value
      End Set
   End Property

   Private mvarSceneCount As Integer
   Private mvarVPSceneCount As Integer
   Private mvarWordCount As Integer
   Private mvarVPSceneCountUnused As Integer

   Public Property Bio() As String
      Get
         Return mvarBio
      End Get
      Set(ByVal value As String)
         mvarBio = value

      End Set
   End Property

   Public Property Goals() As String
      Get
         Return mvarGoals
      End Get
      Set(ByVal value As String)
         mvarGoals = value

      End Set
   End Property
   Private mvarFullName As String = ""
   Public Property FullName() As String
      Get
         Return mvarFullName
      End Get
      Set(ByVal value As String)
         mvarFullName = value
      End Set
   End Property

   ''' <summary>
   ''' The roles the character plays, one a line of its Roles field.
   ''' </summary>
   Public ReadOnly Property RolesArray As List(Of String)
      Get
         ' Blank lines are dropped. CRLF is listed before LF so Windows line ends split cleanly;
         ' for example, "Hero" CRLF CRLF "Mentor" gives two entries with no stray carriage return.
         Return New List(Of String)(cFields.Str("Roles", "").Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries))
      End Get
   End Property

   ''' <summary>
   ''' Resets only the fields that DataAsXML writes; the scene and word counts keep their values.
   ''' </summary>
   Public Sub Clear()
      BaseClear()
      mvarBio = ""
      mvarGoals = ""
      mvarMajor = False
      mvarFullName = ""
   End Sub

   Public Function DataAsXML() As String

      Try
         Dim SB As New System.Text.StringBuilder
         Dim tmpStr As String


         SB.AppendLine(vbTab + OpenTag)
         SB.Append(BaseDataAsXML)
         ' Each optional element is written only when it carries data: text only when non-empty,
         ' and Major only when True, so a false Major is simply absent.
         If mvarBio.Length > 0 Then
            tmpStr = vbTab & vbTab + cXML.EncloseCData(mvarBio, "<Bio>", "</Bio>")
            SB.AppendLine(tmpStr)
         End If
         If mvarGoals.Length > 0 Then
            tmpStr = vbTab & vbTab + cXML.EncloseCData(mvarGoals, "<Goals>", "</Goals>")
            SB.AppendLine(tmpStr)
         End If
         If mvarFullName.Length > 0 Then
            tmpStr = vbTab & vbTab + cXML.EncloseCData(mvarFullName, "<FullName>", "</FullName>")
            SB.AppendLine(tmpStr)
         End If

         If mvarMajor Then
            tmpStr = vbTab & vbTab + cXML.EncloseBool(mvarMajor, "<Major>", "</Major>")
            SB.AppendLine(tmpStr)
         End If
         SB.AppendLine(vbTab + CloseTag)
         DataAsXML = SB.ToString

      Catch ex As Exception
         ' On error the result is an empty string and the problem is logged.
         DataAsXML = ""
         cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

      End Try
   End Function
   Public Function CreateFromXML(XMLData As String) As Boolean

      CreateFromXML = False
      Try
         ' Clear runs first so fields from an earlier load do not carry over. A failed base parse
         ' returns False without reading the character fields.
         Clear()

         If BaseCreateFromXML(XMLData) Then
            mvarMajor = cXML.ExtractBool(XMLData, "<Major>", "</Major>")
            mvarFullName = cXML.ExtractCData(XMLData, "<FullName>", "</FullName>")
            mvarBio = cXML.ExtractCData(XMLData, "<Bio>", "</Bio>")
            mvarGoals = cXML.ExtractCData(XMLData, "<Goals>", "</Goals>")
            CreateFromXML = True
         Else
            Return False
         End If

      Catch ex As Exception
         cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
      End Try

   End Function

End Class
