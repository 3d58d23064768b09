Imports LibLorbeto.Compat
Imports LibLorbeto.Globals
Imports LibLorbeto.XMLClasses
Imports LibLorbeto

Public Class clsChapter : Inherits clsBase
   Public Const OpenTag As String = "<CHAPTER>"
   Public Const CloseTag As String = "</CHAPTER>"
   Public Const MyType As Integer = 0
   ''' <summary>
   ''' Scene IDs in chapter order, indexed from 1 as SceneIndex and DataAsXML walk it. When loaded,
   ''' each ID is keyed by its string form, which is what ContainsSceneID looks up.
   ''' </summary>
   Public SceneIDs As New clsCollection(Of Integer)

   Private mvarType As ChapterOrSceneType
   Private mvarSectionStart As Boolean
   ''' <summary>
   ''' Set to True by clsChapters when this chapter is added to or inserted into its collection.
   ''' </summary>
   Public AddedToProject As Boolean
   Public ProgressiveCount As Integer  'not saved--for printing

   ''' <summary>
   ''' Carries a changed-chapter update for this chapter's ID when section start changes or all
   ''' scenes are removed.
   ''' </summary>
   Public Event DidSomething(Update As IProjectUpdate)

   Public Const ObjectName As String = "Chapter"

   Public ReadOnly Property ActiveContent As Boolean
      Get
         Return RegularChapter()
      End Get
   End Property

   ''' <summary>
   ''' True only when the stored kind is Regular and the Unused flag is clear, so a Regular chapter
   ''' with Unused set still gives False.
   ''' </summary>
   Public Function RegularChapter() As Boolean
      If Unused Then Return False
      If Type = ChapterOrSceneType.Regular Then Return True
      Return False

   End Function
   Public Property IsTrash As Boolean
      Get
         Return cFields.Bool("IsTrash", False)
      End Get
      Set(value As Boolean)
         cFields.Bool("IsTrash", False) = value
      End Set
   End Property
   Public Property SuppressChapterBreak As Boolean
      Get
         Return cFields.Bool("SuppressChapterBreak", False)
      End Get
      Set(value As Boolean)
         cFields.Bool("SuppressChapterBreak", False) = value
      End Set
   End Property
   Public Property SuppressChapterTitle As Boolean
      Get
         Return cFields.Bool("SuppressChapterTitle", False)
      End Get
      Set(value As Boolean)
         cFields.Bool("SuppressChapterTitle", False) = value
      End Set
   End Property

   ''' <summary>
   ''' Reads as Unused when the flag is set and the stored kind is Normal, so a stored Normal kind
   ''' can surface as two different values.
   ''' </summary>
   Public Property Type() As ChapterOrSceneType
      Get
         If Unused And (mvarType = ChapterOrSceneType.Normal) Then
            Return ChapterOrSceneType.Unused
         End If
         Return mvarType
      End Get
      Set(ByVal value As ChapterOrSceneType)
         If value = ChapterOrSceneType.Unused Then
            'what it claims to be is that it is not used; make it normal and the easiest way is with Unused flag
            mvarType = ChapterOrSceneType.Normal
            Unused = True
            Return
         End If
         ' Any kind other than Regular marks the chapter unused; for example, setting Note stores
         ' Note and sets Unused to True. Only Regular clears the flag.
         If value = ChapterOrSceneType.Regular Then
            Unused = False
         Else
            Unused = True
         End If
         mvarType = value
      End Set
   End Property

   Public ReadOnly Property SceneCount() As Integer
      Get
         Dim rVal As Integer
         rVal = SceneIDs.Count
         Return rVal

      End Get
   End Property

   Public Property SectionStart() As Boolean
      Get
         Return mvarSectionStart
      End Get
      Set(ByVal value As Boolean)
         mvarSectionStart = value
         RaiseEvent DidSomething(New ProjectUpdateChangedChapter(Me.ID))
      End Set
   End Property

   ''' <summary>
   ''' Default property; any index the collection rejects yields -1 instead of an exception.
   ''' </summary>
   Default Public ReadOnly Property SceneIDByIndex(ByVal Index As Integer) As Integer
      Get
         Try
            SceneIDByIndex = SceneIDs.Item(Index)
         Catch ex As Exception
            Return -1
         End Try
      End Get
   End Property

   ''' <summary>
   ''' Swaps every "Chapter" in the title for "Ch", so "Chapter 3" becomes "Ch 3"; a title without
   ''' that word comes back unchanged.
   ''' </summary>
   Public Function ShortTitle() As String
      ShortTitle = Title.Replace(ObjectName, "Ch")
   End Function

   Public Property UseLatexChapterTitle As Boolean
      Get
         Return cFields.Bool("UseLatexChapterTitle", False)
      End Get
      Set(value As Boolean)
         cFields.Bool("UseLatexChapterTitle", False) = value
      End Set
   End Property

   Public Property LatexChapterTitle As String
      Get
         Return cFields.Str("LatexChapterTitle", "")
      End Get
      Set(value As String)
         cFields.Str("LatexChapterTitle", "") = value
      End Set
   End Property

   ''' <summary>
   ''' Unlike RemoveAllScenes, this raises no DidSomething event.
   ''' </summary>
   Public Sub ClearScenes()
      SceneIDs.Clear()
   End Sub

   Public Function ContainsSceneID(ScID As Integer) As Boolean
      Return SceneIDs.Contains(ScID.ToString)
   End Function

   ''' <summary>
   ''' After the base reset, the chapter returns to a Normal kind with no section start and no
   ''' scenes; CreateFromXML calls this first so the fields held in this class start fresh.
   ''' </summary>
   Public Sub Clear()
      BaseClear()
      mvarType = ChapterOrSceneType.Normal
      mvarSectionStart = False
      SceneIDs.Clear()

   End Sub

   ''' <summary>
   ''' Linear search giving the 1-based position of a scene ID, or -1 when it is absent; for
   ''' example, IDs {7,4,9} with ScID 4 give 2.
   ''' </summary>
   Public Function SceneIndex(ScID As Integer) As Integer
      For i As Integer = 1 To SceneCount
         If SceneIDs(i) = ScID Then
            Return i
         End If
      Next
      Return -1
   End Function

   Public Function DataAsXML() As String
      DataAsXML = ""
      Try
         Dim SB As New System.Text.StringBuilder
         Dim tmpStr As String
         Dim ID As Integer

         ' Serializing normalizes the stored kind the same way loading does, so calling this can
         ' change Unused and mvarType on the live object.
         If mvarType = ChapterOrSceneType.Unused Then
            'what it claims to be is that it is not used; make it normal and the easiest way is with Unused flag
            mvarType = ChapterOrSceneType.Normal
            Unused = True
         End If
         If mvarType = ChapterOrSceneType.Note Or mvarType = ChapterOrSceneType.Todo Then
            Unused = True
         End If
         SB.AppendLine(vbTab + OpenTag)
         SB.Append(BaseDataAsXML)
         If mvarSectionStart Then
            tmpStr = vbTab & vbTab + cXML.EncloseBool(mvarSectionStart, "<SectionStart>", "</SectionStart>")
            SB.AppendLine(tmpStr)
         End If
         If (Type <> ChapterOrSceneType.Regular) And
            Not (Type = ChapterOrSceneType.Note) Then
            tmpStr = vbTab & vbTab + cXML.EncloseInt(1, "Type")
            SB.AppendLine(tmpStr)
         Else
            tmpStr = vbTab & vbTab + cXML.EncloseInt(mvarType, "Type")
            SB.AppendLine(tmpStr)
         End If
         tmpStr = vbTab & vbTab + cXML.EncloseInt(mvarType, "ChapterType")
         SB.AppendLine(tmpStr)
         ' The Scenes block is written only when there is at least one scene ID.
         If SceneIDs.Count > 0 Then
            tmpStr = vbTab & vbTab & "<Scenes>"
            SB.AppendLine(tmpStr)
            For i As Integer = 1 To SceneIDs.Count
               ID = SceneIDs.Item(i)
               tmpStr = vbTab & vbTab & vbTab + cXML.EncloseInt(ID, "<ScID>", "</ScID>")
               SB.AppendLine(tmpStr)
            Next
            tmpStr = vbTab & vbTab & "</Scenes>"
            SB.AppendLine(tmpStr)

         End If

         SB.AppendLine(vbTab + CloseTag)
         DataAsXML = SB.ToString

      Catch ex As Exception
         ' On failure the error is logged and the result stays an empty string, so callers append
         ' nothing for this chapter.
         cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
      End Try
   End Function

   Public Function CreateFromXML(XMLData As String) As Boolean
      Dim tmpStr() As String
      Dim j As Integer
      Dim ID As Integer

      CreateFromXML = False
      Try

         ReDim tmpStr(1)
         ' Starting from Clear drops scene IDs and kind left from earlier data. If the base fields
         ' fail to parse, False is returned and nothing else is read.
         Clear()
         If BaseCreateFromXML(XMLData) Then
            mvarType = cXML.ExtractInt(XMLData, "Type")
            If XMLData.IndexOf("<ChapterType>") >= 0 Then
               'this code is to resolve a naming conflict. We map both tags to the same data.
               'try to read the latest version (ChapterType), but fall back to the older version if that fails.
               mvarType = cXML.ExtractInt(XMLData, "ChapterType")
            End If

            ' Same normalization as DataAsXML, so a round trip keeps the kind and the Unused flag
            ' consistent.
            If mvarType = ChapterOrSceneType.Unused Then
               'what it claims to be is that it is not used; make it normal and the easiest way is with Unused flag
               mvarType = ChapterOrSceneType.Normal
               Unused = True
            End If
            If mvarType = ChapterOrSceneType.Note Or mvarType = ChapterOrSceneType.Todo Then
               Unused = True
            End If
            mvarSectionStart = cXML.ExtractBool(XMLData, "SectionStart")
            If cXML.ExtractXMLArray(XMLData, "<SCENES>", "</SCENES>", "</SCID>", tmpStr) Then
               For j = 0 To tmpStr.Length - 1
                  If tmpStr(j).IndexOf("<SCID>", 0, IgnoreCase) >= 0 Then
                     ID = cXML.ExtractInt(tmpStr(j), "<SCID>", "</SCID>")
                     ' Only positive IDs are kept, each keyed by its string form, which
                     ' ContainsSceneID relies on; zero or negative values are skipped.
                     If ID > 0 Then
                        SceneIDs.Add(ID, ID.ToString, Nothing, Nothing)
                     End If
                  End If
               Next
            End If
            CreateFromXML = True
         Else
            Return False
         End If

      Catch ex As Exception
         ' Errors are logged and the result stays False.
         cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
      End Try

   End Function

   ''' <summary>
   ''' Empties the scene list like ClearScenes, but also tells listeners that the chapter changed.
   ''' </summary>
   Public Sub RemoveAllScenes()
      SceneIDs.Clear()
      Dim L As New ProjectUpdateChangedChapter(ID)
      RaiseEvent DidSomething(L)
   End Sub

End Class
