' Holds the project's item records and moves them to and from XML between <ITEMS> and </ITEMS>.
' UpdateFromXML splits the block into per-item fragments, builds each item from its fragment and
' registers it through AddItem, which subscribes to the item's Saved event. Handle_Saved then
' turns every save of a registered item into a DidSomething update tagged eRecord.eItem. WriteXML
' and SelectedItemsAsXML write the stored items back out through each item's own DataAsXML.
Imports LibLorbeto
Imports LibLorbeto.XMLClasses
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals
Imports System.Text


Public Class clsItems
	Inherits clsGenericBase(Of clsItem)

	''' <summary>
	''' Shadows hides any DidSomething declared on the base, so only handlers attached through a
	''' clsItems reference receive these updates.
	''' </summary>
	Public Shadows Event DidSomething(Update As IProjectUpdate)

       Public Const OpenTag As String = "<ITEMS>"
       Public Const CloseTag As String = "</ITEMS>"


       Public ReadOnly Property colItems As clsCollection(Of clsItem)
           Get
               Return colObjects
           End Get
       End Property


       ''' <summary>
       ''' The Saved handler is wired and AddedToProject is set only when Added accepts the item; on
       ''' False the item is left untouched and the caller decides what to do.
       ''' </summary>
       Public Shadows Function AddItem(Item As clsItem) As Boolean
           If Added(Item) Then
               AddHandler Item.Saved, AddressOf Handle_Saved
               Item.AddedToProject = True
               Return True
           Else
               Return False
           End If
       End Function


       ''' <summary>
       ''' Compares lowercased names, so "Sword" and "sword" count as the same name.
       ''' </summary>
       Public Function ContainsName(Name As String) As Boolean
           For Each i As clsItem In colItems
               If i.Name.ToLower = Name.ToLower Then Return True
           Next
           Return False
       End Function


       Public Function CreateFromXML(XMLData As String) As Boolean
           Clear()
           Return UpdateFromXML(XMLData, False, False)
       End Function


       ''' <summary>
       ''' Returns False on the first item that cannot be added, or on any exception, which is
       ''' logged; items added before that point stay in the collection.
       ''' </summary>
       Public Function UpdateFromXML(XMLData As String, ResetID As Boolean, TriggerSaveEvent As Boolean) As Boolean
           Dim bReturn As Boolean = True
           Try
               Dim sItemData(1) As String

               cXML.ExtractXMLArray(XMLData, OpenTag, CloseTag, "</ITEM>", sItemData)
               Dim oItem As clsItem
               For i As Integer = 0 To sItemData.Length - 1
                   ' vbTextCompare makes the tag test case-insensitive; fragments without an
                   ' opening <ITEM> tag are skipped.
                   If CompatStd.Instr(1, sItemData(i), "<ITEM>", vbTextCompare) > 0 Then
                       oItem = New clsItem
                       oItem.CreateFromXML(sItemData(i))
                       ' An item stored without a sort order takes its position in the fragment
                       ' array plus one, so the third fragment gets 3.
                       If oItem.SortOrder = 0 Then oItem.SortOrder = i + 1
                       ' When importing as new records, the ID is zeroed and the sort order is
                       ' taken from the current count, overriding the value set above; with Count
                       ' at 5 the item gets 6.
                       If ResetID Then
                           oItem.ID = 0
                           oItem.SortOrder = Count + 1
                       End If
                       If AddItem(oItem) = False Then
                           cLog.AddAction("Unable to add item " & oItem.Title & " to project.")
                           Return False
                       End If
                       If TriggerSaveEvent Then oItem.TriggerSaveEvent()
                   End If
               Next
               sItemData = Nothing
           Catch ex As Exception
               cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
               Return False
           End Try
           Return bReturn
       End Function

       ''' <summary>
       ''' The enclosing tags are written even when no ID matches, giving an empty &lt;ITEMS&gt;
       ''' block; an exception yields an empty string.
       ''' </summary>
       Public Function SelectedItemsAsXML(colIDS As clsCollection(Of Integer)) As String
           SelectedItemsAsXML = ""
           Dim sb As New StringBuilder
           Try
               sb.AppendLine(vbTab & OpenTag)
               For Each item As clsItem In colObjects
                   If colIDS.Contains(item.ID) Then
                       sb.AppendLine(item.DataAsXML)
                   End If
               Next
               sb.AppendLine(vbTab & CloseTag)
               SelectedItemsAsXML = sb.ToString
           Catch ex As Exception
               cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
           End Try
       End Function


       ''' <summary>
       ''' Appends to the caller's builder, so on an exception whatever was already written stays in
       ''' SBP while False is returned.
       ''' </summary>
       Public Function WriteXML(SBP As StringBuilder) As Boolean
           Try
               WriteXML = True
               SBP.AppendLine(vbTab & OpenTag)
               For Each i As clsItem In colObjects
                   SBP.AppendLine(i.DataAsXML)
               Next
               SBP.AppendLine(vbTab & CloseTag)
           Catch ex As Exception
               WriteXML = False
               cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
           End Try
       End Function

       Private Sub Handle_Saved(ID As Integer)
           RaiseEvent DidSomething(New ProjectUpdateSaved(eRecord.eItem, ID))
       End Sub

   End Class
