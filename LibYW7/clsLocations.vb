' Holds the project's location records and converts them to and from a <LOCATIONS> XML block.
' Adding a location subscribes Handle_DidSomething to its Saved event, and both removal methods
' unsubscribe before removing. As a result, only locations currently in the collection produce
' DidSomething updates tagged eRecord.eLocation. UpdateFromXML splits the block into per-location
' fragments and adds each one through AddLocation. WriteXML and SelectedLocationsAsXML emit the
' stored locations through each location's DataAsXML.
Imports LibLorbeto
Imports LibLorbeto.XMLClasses
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals
Imports System.Text


Public Class clsLocations
	Inherits clsGenericBase(Of clsLocation)

	''' <summary>
	''' Shadows hides any DidSomething declared on the base, so only handlers attached through a
	''' clsLocations reference receive these updates.
	''' </summary>
	Public Shadows Event DidSomething(Update As IProjectUpdate)

       Public Const OpenTag As String = "<LOCATIONS>"
       Public Const CloseTag As String = "</LOCATIONS>"

       Public ReadOnly Property colLocations As clsCollection(Of clsLocation)
           Get
               Return colObjects
           End Get
       End Property


       ''' <summary>
       ''' Case-insensitive match, made by lowercasing both names.
       ''' </summary>
       Public Function ContainsName(Name As String) As Boolean
           For Each p As clsLocation In colLocations
               If p.Name.ToLower = Name.ToLower Then Return True
           Next
           Return False
       End Function


       ''' <summary>
       ''' The handler and AddedToProject are set only when Added accepts the location.
       ''' </summary>
       Public Shadows Function AddLocation(Location As clsLocation) As Boolean
           If Added(Location) Then
               AddHandler Location.Saved, AddressOf Handle_DidSomething
               AddLocation = True
               Location.AddedToProject = True
           Else
               Return False
           End If
       End Function


       Public Sub RemoveLocationByID(ID As Integer)
           If IDUsed(ID) Then
               ' The handler is removed while the location can still be reached by ID; an unknown
               ' ID is only logged.
               RemoveHandler ByID(ID).Saved, AddressOf Handle_DidSomething
               RemoveByID(ID)
           Else
               cLog.AddAction("Tried to remove location ID " & ID & " but it's not in the project.")
           End If
       End Sub


       Public Sub RemoveLocationByIndex(Index As Integer)
           Try
               ' Any exception, such as an index outside the collection, is logged and not
               ' rethrown.
               RemoveHandler ByIndex(Index).Saved, AddressOf Handle_DidSomething
               RemoveByIndex(Index)
           Catch ex As Exception
               cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
           End Try
       End Sub


       Public Function SelectedLocationsAsXML(colIDS As clsCollection(Of Integer)) As String
           SelectedLocationsAsXML = ""
           Dim sb As New StringBuilder
           Try
               sb.AppendLine(vbTab & OpenTag)
               For Each location As clsLocation In colObjects
                   ' Locations are written in collection order, not in the order of colIDS, and an
                   ' empty match still yields the enclosing tags.
                   If colIDS.Contains(location.ID) Then
                       sb.AppendLine(location.DataAsXML)
                   End If
               Next
               sb.AppendLine(vbTab & CloseTag)
               SelectedLocationsAsXML = sb.ToString
           Catch ex As Exception
               cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
           End Try
       End Function


       ''' <summary>
       ''' On an exception, the partly written text remains in the caller's SBP and False is
       ''' returned.
       ''' </summary>
       Public Function WriteXML(SBP As StringBuilder) As Boolean
           WriteXML = True
           Try
               SBP.AppendLine(vbTab & OpenTag)
               For Each i As clsLocation In colObjects
                   SBP.AppendLine(i.DataAsXML)
               Next
               SBP.AppendLine(vbTab & CloseTag)
           Catch ex As Exception
               WriteXML = False
               cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
           End Try
       End Function


       Public Function CreateFromXML(XMLData As String) As Boolean
           Clear()
           Return UpdateFromXML(XMLData, False, False)
       End Function


       Public Function UpdateFromXML(XMLData As String, ResetID As Boolean, TriggerSaveEvent As Boolean) As Boolean
           Dim bReturn As Boolean = True
           Try
               Dim sLocationData(1) As String
               cXML.ExtractXMLArray(XMLData, OpenTag, CloseTag, "</LOCATION>", sLocationData)
               Dim oLocation As clsLocation
               ' Each fragment containing <LOCATION> in any letter case becomes a new location; a
               ' location read without a sort order gets its fragment position plus one.
               For i As Integer = 0 To sLocationData.Length - 1
                   If CompatStd.Instr(1, sLocationData(i), "<LOCATION>", vbTextCompare) > 0 Then
                       oLocation = New clsLocation
                       oLocation.CreateFromXML(sLocationData(i))
                       If oLocation.SortOrder = 0 Then oLocation.SortOrder = i + 1
                       ' ResetID zeroes the ID and takes the sort order from the current count, so
                       ' with 4 locations the new one gets sort order 5.
                       If ResetID Then
                           oLocation.ID = 0
                           oLocation.SortOrder = Me.Count + 1
                       End If
                       ' The first rejected location stops the import and returns False; locations
                       ' added earlier remain in the collection.
                       If AddLocation(oLocation) = False Then
                           cLog.AddAction("Unable to add location " & oLocation.Title & " to project.")
                           Return False
                       End If
                       If TriggerSaveEvent Then oLocation.TriggerSaveEvent()
                   End If
               Next
               sLocationData = Nothing
               ' XMLData is passed by value, so clearing it affects only this method's copy.
               XMLData = ""
           Catch ex As Exception
               cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
               Return False
           End Try
           Return bReturn
       End Function

       Private Sub Handle_DidSomething(ID As Integer)
           RaiseEvent DidSomething(New ProjectUpdateSaved(eRecord.eLocation, ID))
       End Sub

   End Class
