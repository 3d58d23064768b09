' Keeps a project's chapters in an indexed collection that can also be addressed by ID, built on
' clsGenericBase; it reads and writes them as a CHAPTERS XML block and relays their events. Each
' add and insert path wires the chapter's Saved and DidSomething events to private handlers and
' sets AddedToProject, and each remove path unwires them before removal. The handlers re-raise
' through this collection's own DidSomething, so one listener here hears every member chapter's
' changes and saves. Loading runs through CreateFromXML, which empties the collection, into
' UpdateFromXML, which parses each CHAPTER fragment into a new clsChapter and adds it.
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals
Imports LibLorbeto.XMLClasses
Imports LibLorbeto

Public Class clsChapters : Inherits clsGenericBase(Of clsChapter)
   Public Event DidSomething(Update As IProjectUpdate)
   Public Const OpenTag As String = "<CHAPTERS>"
   Public Const CloseTag As String = "</CHAPTERS>"

   Public Sub New()

   End Sub

   ''' <summary>
   ''' Indexes run from 1 to the count. Out-of-range indexes are ignored and any exception is
   ''' swallowed, so a failed removal is silent.
   ''' </summary>
   Public Sub RemoveChapterByIndex(Index As Integer)
      Try
         If (Index > 0) And (Index <= colObjects.Count) Then
            With ChapterByIndex(Index)
               RemoveHandler .DidSomething, AddressOf Handle_DidSomething
               RemoveHandler .Saved, AddressOf Handle_Saved
            End With
            RemoveByIndex(Index)
         End If
      Catch ex As Exception

      End Try
   End Sub

   Public Function ChapterID(Index As Integer) As Integer
      Return IDFromIndex(Index)
   End Function

   Public Function ChapterByID(ID As Integer) As clsChapter
      Return MyBase.ByID(ID)
   End Function

   Public Function ChapterByIndex(Index As Integer) As clsChapter
      Return MyBase.ByIndex(Index)
   End Function

   ''' <summary>
   ''' Handlers are attached only when the base Added accepts the chapter; a rejected chapter gets
   ''' no wiring and False is returned.
   ''' </summary>
   Public Function AddChapter(Chapter As clsChapter) As Boolean
      Try
         If Added(Chapter) Then
            AddHandler Chapter.Saved, AddressOf Handle_Saved
            AddHandler Chapter.DidSomething, AddressOf Handle_DidSomething
            Chapter.AddedToProject = True
            Return True
         Else
            Return False
         End If
      Catch ex As Exception
         Throw
      End Try
   End Function

   ''' <summary>
   ''' Walks chapters in collection order and emits those whose ID is in colIDS, so output follows
   ''' project order rather than the order of colIDS. On error an empty string is returned.
   ''' </summary>
   Public Function SelectedChaptersAsXML(colIDS As clsCollection(Of Integer)) As String
      SelectedChaptersAsXML = ""
      Dim SB As New System.Text.StringBuilder

      Try
         SB.AppendLine(vbTab + OpenTag)
         For i As Integer = colObjects.FirstIndex To colObjects.LastIndex
            Dim C As clsChapter = colObjects.ByIndex(i)

            If colIDS.Contains(C.ID) Then
               SB.AppendLine(C.DataAsXML)
            End If
         Next
         SB.AppendLine(vbTab + CloseTag)
         SelectedChaptersAsXML = SB.ToString
      Catch ex As Exception

      End Try

   End Function

   ''' <summary>
   ''' Appends to the caller's builder and returns True; errors are rethrown rather than reported
   ''' through the result.
   ''' </summary>
   Public Function WriteXML(SBP As System.Text.StringBuilder) As Boolean
      Dim C As clsChapter

      Try
         WriteXML = True
         SBP.AppendLine(vbTab + OpenTag)
         For i = colObjects.FirstIndex To colObjects.LastIndex
            C = colObjects.ByIndex(i)
            SBP.AppendLine(C.DataAsXML)
         Next
         SBP.AppendLine(vbTab + CloseTag)

      Catch ex As Exception
         Throw
      End Try
   End Function

   Public Function CreateFromXML(XMLData As String) As Boolean
      Try
         ' Empties the collection first, whereas calling UpdateFromXML directly adds to the
         ' chapters already present.
         Clear()
         Return UpdateFromXML(XMLData)
      Catch ex As Exception
         Throw
      End Try

   End Function

   Public Function UpdateFromXML(XMLData As String) As Boolean
      Dim tmpStr() As String
      Dim i As Integer
      Dim C As clsChapter
      UpdateFromXML = True
      Try

         ReDim tmpStr(1)
         cXML.ExtractXMLArray(XMLData, OpenTag, CloseTag, "</CHAPTER>", tmpStr)

         For i = 0 To tmpStr.Length - 1
            If tmpStr(i).IndexOf("<CHAPTER>", 0, IgnoreCase) >= 0 Then
               C = New clsChapter
               C.CreateFromXML(tmpStr(i))
               ' A chapter without a positive sort order takes its fragment position, so the third
               ' fragment gets 3. Positions count every fragment, including ones skipped for
               ' lacking a CHAPTER tag.
               If C.SortOrder <= 0 Then
                  C.SortOrder = i + 1
               End If
               ' A rejected add stops the load by exception, and chapters added before it stay in
               ' the collection.
               If Not AddChapter(C) Then
                  Throw New Exception("Unable to add chapter " & C.Title & " to project.")
               End If
            End If
         Next
         tmpStr = Nothing

      Catch ex As Exception
         UpdateFromXML = False
         Throw
      End Try

   End Function

   Public Sub RemoveChapterByID(ID As Integer)
      ' An unknown ID is logged rather than raised as an error.
      If IDUsed(ID) Then
         RemoveHandler ChapterByID(ID).Saved, AddressOf Handle_Saved
         RemoveHandler ChapterByID(ID).DidSomething, AddressOf Handle_DidSomething
         RemoveByID(ID)
      Else
         cLog.AddAction("Tried to remove chapter ID " & ID & " but it's not in the project.")
      End If
   End Sub

   Public Function ChapterIndex(ChID As Integer) As Integer
      Dim rVal As Integer

      rVal = IndexFromID(ChID)
      Return rVal
   End Function

   ''' <summary>
   ''' Applies the same wiring as AddChapter, but only when the base insert succeeds;
   ''' InsertChapterAfter does the same for InsertedAfter.
   ''' </summary>
   Public Function InsertChapterBefore(Chapter As clsChapter, BeforeIndex As Integer) As Boolean
      If Inserted(Chapter, BeforeIndex) Then
         AddHandler Chapter.Saved, AddressOf Handle_Saved
         AddHandler Chapter.DidSomething, AddressOf Handle_DidSomething
         Chapter.AddedToProject = True
         Return True
      End If
      Return False
   End Function

   Public Function InsertChapterAfter(Chapter As clsChapter, AfterIndex As Integer) As Boolean
      If InsertedAfter(Chapter, AfterIndex) Then
         AddHandler Chapter.Saved, AddressOf Handle_Saved
         AddHandler Chapter.DidSomething, AddressOf Handle_DidSomething
         Chapter.AddedToProject = True
         Return True
      End If
      Return False
   End Function

   ''' <summary>
   ''' Wraps a chapter's saved ID in a chapter-saved update, so collection listeners receive
   ''' everything as IProjectUpdate.
   ''' </summary>
   Private Sub Handle_Saved(ID As Integer)
      Dim L As New ProjectUpdateSaved(eRecord.eChapter, ID)
      RaiseEvent DidSomething(L)
   End Sub

   Private Sub Handle_DidSomething(Update As IProjectUpdate)
      RaiseEvent DidSomething(Update)
   End Sub

End Class
