' Keeps the project's characters in the inherited generic collection, writes them as XML inside a
' CHARACTERS wrapper and rebuilds them from XML. Adding a character subscribes this collection to
' the character's Saved event, and removing it unsubscribes, so a save of any member surfaces once
' as a DidSomething event tagged as a character update. CreateFromXML empties the collection and
' then delegates to UpdateFromXML, which can also import records with reset IDs and fire their
' save events.
Imports LibLorbeto
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

Public Class clsCharacters
  Inherits XMLClasses.clsGenericBase(Of clsCharacter)

  ''' <summary>
  ''' Raised only from Handle_DidSomething, carrying a ProjectUpdateSaved built from
  ''' eRecord.eCharacter and the saved character's ID.
  ''' </summary>
  Public Event DidSomething(Update As IProjectUpdate)

  Public Const OpenTag As String = "<CHARACTERS>"
  Public Const CloseTag As String = "</CHARACTERS>"
  Public Const MyType As eRecord = eRecord.eCharacter

  Public Function CharByID(ID As Integer) As clsCharacter

    Return ByID(ID)

  End Function

  Public Function CharByIndex(Index As Integer) As clsCharacter
    Return ByIndex(Index)
  End Function

  ''' <summary>
  ''' Lowers both sides, so the match ignores case; either the short Name or the FullName may match,
  ''' and an empty collection returns False.
  ''' </summary>
  Public Function ContainsName(Name As String) As Boolean

    For Each C As clsCharacter In colChars
      ' Or does not short-circuit, so FullName is lowered even when Name already matched.
      If C.Name.ToLower = Name.ToLower Or C.FullName.ToLower = Name.ToLower Then
        Return True
      End If
    Next

    Return False

  End Function

  Public Function AddChar(Character As clsCharacter) As Boolean

    ' The handler and the AddedToProject flag are set only after the base accepts the character,
    ' so a rejected character is left untouched and unsubscribed.
    If MyBase.Added(Character) Then
      AddHandler Character.Saved, AddressOf Handle_DidSomething
      Character.AddedToProject = True

      Return True
    Else
      Return False
    End If

  End Function

  Public Sub RemoveCharByID(ID As Integer)
    Dim o As clsCharacter

    ' The ID is checked first so that CharByID and the handler removal only run for a present
    ' character; an absent ID is just logged.
    If MyBase.IDUsed(ID) Then
      o = CharByID(ID)
      ' Detaching before removal matters: otherwise a removed character would still raise
      ' DidSomething through this collection when saved.
      RemoveHandler o.Saved, AddressOf Handle_DidSomething
      RemoveByID(ID)

    Else
      cLog.AddAction("Tried to remove character ID " & ID & " but it's not in the project.")
    End If

  End Sub

  Public Sub RemoveCharByIndex(Index As Integer)
    Dim P As clsCharacter

    ' Any exception from the lookup or the removal is logged and swallowed, so the caller gets no
    ' signal of failure.
    Try

      P = CharByIndex(Index)
      RemoveHandler P.Saved, AddressOf Handle_DidSomething

      RemoveByIndex(Index)

    Catch ex As Exception
      cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)

    End Try

  End Sub

  ''' <summary>
  ''' Exports only characters whose ID is in colIDS, in collection order, inside the same tabbed
  ''' wrapper that WriteXML uses.
  ''' </summary>
  Public Function SelectedCharsAsXML(colIDS As clsCollection(Of Integer)) As String
    Dim SB As New System.Text.StringBuilder
    Dim O As clsCharacter

    ' Makes the failure path return an empty string rather than Nothing.
    SelectedCharsAsXML = ""

    Try

      SB.AppendLine(vbTab & OpenTag)

      For Each O In colObjects
        'is this char ID in our list?
        If colIDS.Contains(O.ID) Then
          'yes..add it to the export xml
          SB.AppendLine(O.DataAsXML)
        End If

      Next

      SB.AppendLine(vbTab & CloseTag)

      Return SB.ToString

    Catch ex As Exception
      cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)

    End Try

  End Function

  ''' <summary>
  ''' Appends to the caller's builder; on an exception it returns False, and the builder may already
  ''' hold a partial block.
  ''' </summary>
  Public Function WriteXML(SBP As System.Text.StringBuilder) As Boolean
    Dim O As clsCharacter

    Try

      ' Set first so the normal path returns True without another assignment.
      WriteXML = True

      SBP.AppendLine(vbTab & OpenTag)

      For Each O In colObjects
        SBP.AppendLine(O.DataAsXML())
      Next

      SBP.AppendLine(vbTab & CloseTag)

    Catch ex As Exception

      WriteXML = False
      cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)

    End Try

  End Function

  Public Function CreateFromXML(ByVal XMLData As String) As Boolean

    ' Clearing first makes the load replace the collection; imports keep their IDs and fire no
    ' save events.
    Clear()

    CreateFromXML = UpdateFromXML(XMLData, False, False)

  End Function

  ''' <summary>
  ''' Splits the XML into records and turns each one that contains a CHARACTER open tag into a new
  ''' character; the first failed add stops the import with False and keeps the characters already
  ''' added.
  ''' </summary>
  Public Function UpdateFromXML(ByVal XMLData As String, ByVal ResetID As Boolean, ByVal TriggerSaveEvent As Boolean) As Boolean
    Dim Arr(1) As String
    Dim C As clsCharacter
    Dim I As Integer

    UpdateFromXML = True

    Try

      'first, see if we have any characters...
      cXML.ExtractXMLArray(XMLData, clsCharacters.OpenTag, clsCharacters.CloseTag, "</CHARACTER>", Arr)

      For I = 0 To Arr.Length - 1
        'Do we have a valid character record?
        If Instr(1, Arr(I), "<CHARACTER>", CompareMethod.Text) > 0 Then
          'yes..make a new character and add it to the collection
          C = New clsCharacter
          C.CreateFromXML(Arr(I))
          ' A SortOrder of 0 is given the 1-based position in the extracted array, e.g. the third
          ' chunk (I = 2) gets 3; skipped chunks still advance I.
          If C.SortOrder = 0 Then
            C.SortOrder = I + 1
          End If

          ' Reset imports get ID 0 and are placed after the current members, e.g. with 5
          ' characters present the new one gets SortOrder 6, overriding the value above.
          If ResetID = True Then
            'reset id
            C.ID = 0
            C.SortOrder = Me.Count + 1

          End If

          If AddChar(C) = False Then
            'error adding character
            cLog.AddAction("Unable to add character " & C.Title & " to project.")
            UpdateFromXML = False
            ' Returns at once, so later records in the array are not imported.
            Exit Function
          End If
          'end of character

          If TriggerSaveEvent = True Then
            ' Fired only after AddChar, so the Saved handler is already attached and the save can
            ' surface as DidSomething.
            C.TriggerSaveEvent()
          End If

        End If
      Next

      Arr = Nothing

    Catch ex As Exception
      cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
      UpdateFromXML = False
    End Try

  End Function

  ''' <summary>
  ''' Matches the Saved event's ID parameter so it can be attached with AddressOf in AddChar.
  ''' </summary>
  Private Sub Handle_DidSomething(ID As Integer)

    RaiseEvent DidSomething(New ProjectUpdateSaved(eRecord.eCharacter, ID))

  End Sub

  Public ReadOnly Property colChars As clsCollection(Of clsCharacter)
    Get
      ' Returns the inherited colObjects, which is the collection that ContainsName iterates.
      Return colObjects
    End Get
  End Property

End Class
