' Keeps the project's notes as a keyed collection and hooks each added note's Saved event, so
' adding, removing and saving a note are all reported through DidSomething. Notes arrive one at a
' time through AddNote, or in bulk from XML: CreateFromXML empties the collection, then
' UpdateFromXML parses each fragment into a note and adds it. WriteXML does the reverse, wrapping
' each note's own XML between the PROJECTNOTES tags.
Imports System.Text
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals
Imports LibLorbeto.XMLClasses

Public Class clsNotes
    Inherits clsGenericBase(Of clsNote)

    Public Event DidSomething(ByVal Update As IProjectUpdate)
    Public Const OpenTag As String = "<PROJECTNOTES>"
    Public Const CloseTag As String = "</PROJECTNOTES>"

    ''' <summary>
    ''' A note is flagged, hooked and announced only if the base collection accepts it; a rejected
    ''' note gets no handler, so its later saves are not reported.
    ''' </summary>
    Public Function AddNote(Note As clsNote) As Boolean
        If Added(Note) Then
            Note.AddedToProject = True
            AddNote = True
            AddHandlers(Note)
            RaiseEvent DidSomething(New ProjectUpdateAdded(eRecord.eNote, Note.ID))
        Else
            AddNote = False
        End If
    End Function

    Public Sub RemoveNoteByID(ID As Integer)
        If IDUsed(ID) Then
            ' The note is fetched before removal so its handler can be detached and its ID
            ' reported afterwards.
            Dim Note = ByID(ID)
            RemoveHandlers(Note)
            RemoveByID(ID)
            RaiseEvent DidSomething(New ProjectUpdateRemoved(eRecord.eNote, Note.ID))
        Else
            cLog.AddAction("Tried to remove note ID " & ID & " but it's not in the project.")
        End If
    End Sub
    Private Sub RemoveHandlers(Note As clsNote)
        Try
            RemoveHandler Note.Saved, AddressOf Handle_Saved
        Catch ex As Exception
        End Try
    End Sub
    Private Sub AddHandlers(Note As clsNote)
        Try
            AddHandler Note.Saved, AddressOf Handle_Saved
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Handle_Saved(ID As Integer)
        RaiseEvent DidSomething(New ProjectUpdateSaved(eRecord.eNote, ID))
    End Sub
    Public Function CreateFromXML(XMLData As String) As Boolean
        Clear()
        CreateFromXML = UpdateFromXML(XMLData, False)
    End Function

    Public Function UpdateFromXML(XMLData As String, TriggerSaveEvent As Boolean) As Boolean
        UpdateFromXML = True
        Dim I As Integer, colData() As String, Note As clsNote
        Try
            ReDim colData(1)
            cXML.ExtractXMLArray(XMLData, OpenTag, CloseTag, "</PROJECTNOTE>", colData)

            For I = 0 To colData.Length - 1
                ' Fragments without an opening note tag are skipped; the tag is matched
                ' case-insensitively.
                If Instr(1, colData(I), "<PROJECTNOTE>", CompareMethod.Text) > 0 Then
                    Note = New clsNote
                    Note.CreateFromXML(colData(I))
                    ' A note stored with SortOrder 0 takes its position instead, so the third
                    ' fragment gets 3.
                    If Note.SortOrder = 0 Then Note.SortOrder = I + 1
                    ' The loop stops at the first note that cannot be added, and the notes added
                    ' before it stay in place.
                    If Not AddNote(Note) Then
                        UpdateFromXML = False
                        cLog.AddAction("Unable to add note " & Note.Title & " to project.")
                        Exit For
                    End If
                    ' This runs after AddNote, so the Saved handler is already attached and any
                    ' Saved the note raises is forwarded.
                    If TriggerSaveEvent Then Note.TriggerSaveEvent()
                End If
            Next

            Erase colData
        Catch ex As Exception
            ' Any exception returns False without logging, and notes added before it stay in the
            ' collection.
            UpdateFromXML = False
        End Try
    End Function

    Public Function WriteXML(SBP As StringBuilder) As Boolean
        WriteXML = True

        Try
            SBP.AppendLine(vbTab & OpenTag)

            For Each note In colObjects
                SBP.AppendLine(note.DataAsXML)
            Next note

            SBP.AppendLine(vbTab & CloseTag)
        Catch ex As Exception
            ' Lines already appended stay in the caller's builder when this fails.
            WriteXML = False
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function

End Class
