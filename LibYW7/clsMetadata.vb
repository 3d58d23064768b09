Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals.modGlobals
Public Class clsMetadata

	'You can store the Metadata block in it
	'It will be returned when requested, without being parsed
	'This is very useful for speedy comparisons
	Private Cached As Boolean = False
	Private mvarMetadata As String = ""

	Private DateFormat As String = "yyyyMMdd.HHmm"

	Private mvarTitle As String
	Private mvarID As String
	Private mvarSUM As String
	Private mvarV As String = String.Empty
	Private mvarDT As Date = Nothing

	'These map to the parameter names in the Metadata, and are used to store data in the appropriate field
	Public ReadOnly Property ID As String
		Get
			Uncache()
			Return mvarID
		End Get
	End Property

	Public ReadOnly Property Title As String
		Get
			Uncache()
			Return mvarTitle
		End Get
	End Property

	Public ReadOnly Property Sum As String
		Get
			Uncache()
			Return mvarSUM
		End Get
	End Property

	Public ReadOnly Property V As String
		Get
			Uncache()
			Return mvarV
		End Get
	End Property

	Public ReadOnly Property DT As Date
		Get
			Uncache()
			Return mvarDT
		End Get
	End Property

	Private Property List_E As New List(Of String)
	Private Property List_C As New List(Of String)
	Private Property List_PHYS As New List(Of String)
	Private Property List_K As New List(Of String)
	Private Property List_R As New List(Of String)
	Private Property List_SET As New List(Of String)
	Private Property List_N As New List(Of String)
	Private Property List_S As New List(Of String)
	Private Property List_P As New List(Of String)
	Private Property List_Q As New List(Of String)
	Private Property List_O As New List(Of String)
	Private Property List_REF As New List(Of String)
	Private Property List_CMT As New List(Of String)
	Private Property List_Unknown As New List(Of String)

	Public Sub New()

	End Sub

	'This is used to store the metadata and discard it without acting.
	Public Sub New(Metadata As String)
		CacheMetadata(Metadata)
	End Sub

	Public Sub CacheMetadata(strMetadata As String)
		' Clear first so values parsed from an earlier block cannot survive alongside the new
		' cached text.
		Clear()
		mvarMetadata = strMetadata
		Cached = True
	End Sub

	'This returns the original cached metadata block if cached, otherwise it generates the block from the metadata members
	Public Function CachedOrLive() As String
		If Cached Then
			Return mvarMetadata
		Else
			Return ToBlock(False)
		End If
	End Function

	Public Sub Clear()
		Cached = False
		mvarMetadata = ""
		mvarID = String.Empty
		mvarTitle = String.Empty
		mvarSUM = String.Empty
		mvarV = String.Empty
		mvarDT = Nothing
		List_E.Clear()
		List_C.Clear()
		List_PHYS.Clear()
		List_K.Clear()
		List_R.Clear()
		List_SET.Clear()
		List_N.Clear()
		List_S.Clear()
		List_P.Clear()
		List_Q.Clear()
		List_O.Clear()
		List_REF.Clear()
		List_CMT.Clear()
	End Sub

	Private Function FromBlock(MetadataBlock As String) As Boolean
		Dim RawLines() As String
		' Clear also resets Cached, so the DT and V reads below do not call back into Uncache and
		' parse again.
		Clear()
		If String.IsNullOrWhiteSpace(MetadataBlock) Then Return False
		Try
			' Both CRLF and LF endings are split; blank pieces are dropped in ImportLine.
			RawLines = MetadataBlock.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
			For Each RawLine As String In RawLines
				ImportLine(RawLine)
			Next
			If DT = Nothing Then mvarDT = Date.Now	'Should be fixed and self-corrected during import
			If V = String.Empty Then mvarV = "1.40" 'Some of the earliest versions did not include the version flag, strangely.
		Catch ex As Exception
		End Try
		Return True
	End Function

	Private Sub ImportLine(RawLine As String)
		Dim Line As String
		Dim FieldName As String
		Dim Value As String
		Dim ValueSeparator As Integer
		If String.IsNullOrWhiteSpace(RawLine) Then Exit Sub
		Line = RawLine.Trim
		Try
			If Line = "/*" OrElse Line = "*/" Then
				Exit Sub
			End If
			' Only the first "=" splits the line, so "SUM=a=b" stores "a=b" as the summary.
			ValueSeparator = Line.IndexOf("="c)
			If ValueSeparator <= 0 Then 'Name cannot have zero width, and value without a name is also meaningless
				Exit Sub
			End If
			' Field names are case-insensitive; "title=" and "TITLE=" fill the same field. A
			' repeated single field keeps its last value, while list fields keep every entry in
			' order.
			FieldName = Line.Substring(0, ValueSeparator).Trim.ToUpperInvariant
			Value = Line.Substring(ValueSeparator + 1).Trim
			Select Case FieldName
				Case "ID"
					mvarID = Value
				Case "TITLE"
					mvarTitle = Value
				Case "SUM"
					mvarSUM = Value
				Case "V"
					mvarV = Value
				Case "DT"
					' If this parse throws, the catch below skips only this line and DT keeps its
					' earlier value, so one bad line does not stop the rest of the block.
					mvarDT = DateTime.ParseExact(Value, DateFormat, CultureInfo.InvariantCulture)
				Case "E"
					AddToList(List_E, Value)
				Case "C"
					AddToList(List_C, Value)
				Case "PHYS"
					AddToList(List_PHYS, Value)
				Case "K"
					AddToList(List_K, Value)
				Case "R"
					AddToList(List_R, Value)
				Case "SET"
					AddToList(List_SET, Value)
				Case "N"
					AddToList(List_N, Value)
				Case "S"
					AddToList(List_S, Value)
				Case "P"
					AddToList(List_P, Value)
				Case "Q"
					AddToList(List_Q, Value)
				Case "O"
					AddToList(List_O, Value)
				Case "REF"
					AddToList(List_REF, Value)
				Case "CMT"
					AddToList(List_CMT, Value)
				Case Else
					' The whole trimmed line is kept, not just the value.
					List_Unknown.Add(Line)
			End Select
		Catch ex As Exception
		End Try
	End Sub

	'Returns the list for specific characters
	'The name used in Metadata is the ID in the main project data
	Public Function GetEntriesForCharacter(CharID As Integer, FieldName As String) As List(Of String)
		Uncache()
		Dim Results As New List(Of String)
		If FieldName Is Nothing Then Return Results
		
		Dim List As List(Of String)
		Dim C_ID as String
		
		Select Case FieldName.Trim.ToUpperInvariant
			Case "E"
				List = List_E
			Case "C"
				List = List_C
			Case "PHYS"
				List = List_PHYS
			Case "K"
				List = List_K
			Case "R"
				List = List_R
			Case "SET"
				List = List_SET
			Case "N"
				List = List_N
			Case "S"
				List = List_S
			Case "P"
				List = List_P
			Case "Q"
				List = List_Q
			Case "O"
				List = List_O
			Case "REF"
				List = List_REF
			Case "CMT"
				List = List_CMT
			Case Else
				Return Results
		End Select
		
		' The lookarounds make CharID 12 match "C12" and "C12,C5" but not "C123" or "XC12", so one
		' ID never picks up entries for a longer ID.
		C_ID = "(?<![A-Za-z0-9_])C" & CharID.ToString & "(?![0-9])"
		
		For Each Entry As String In List
			If Entry IsNot Nothing AndAlso Regex.IsMatch(Entry,C_ID) Then
				Results.Add(Entry)
			End If
		Next
		
		Return Results
	End Function

	'Add to a list, unless value is empty
	Private Sub AddToList(Target As List(Of String), Value As String)
		Try
			If Not String.IsNullOrWhiteSpace(Value) Then
				Target.Add(Value)
			End If
		Catch ex As Exception
			cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
		End Try
	End Sub

	'If ExcludeTitleAndSummary is requested, the Title and Sum properties will not be exported to the metadata block.
	Public Function ToBlock(ExcludeTitleAndSummary As Boolean) As String
		Dim Builder As New StringBuilder
		Try
			Uncache()
			If Not ExcludeTitleAndSummary Then
				If Not String.IsNullOrWhiteSpace(ID) Then Builder.AppendLine("ID=" & mvarID)
				If Not String.IsNullOrWhiteSpace(Title) Then Builder.AppendLine("TITLE=" & mvarTitle)
				If Not String.IsNullOrWhiteSpace(Sum) Then Builder.AppendLine("SUM=" & mvarSUM)
				If Not String.IsNullOrWhiteSpace(V) Then Builder.AppendLine("V=" & mvarV)
				If DT <> Nothing Then Builder.AppendLine("DT=" & DT.ToString(DateFormat))
			End If
			AppendList(Builder, "E", List_E)
			AppendList(Builder, "C", List_C)
			AppendList(Builder, "PHYS", List_PHYS)
			AppendList(Builder, "K", List_K)
			AppendList(Builder, "R", List_R)
			AppendList(Builder, "SET", List_SET)
			AppendList(Builder, "N", List_N)
			AppendList(Builder, "S", List_S)
			AppendList(Builder, "P", List_P)
			AppendList(Builder, "Q", List_Q)
			AppendList(Builder, "O", List_O)
			AppendList(Builder, "REF", List_REF)
			AppendList(Builder, "CMT", List_CMT)
		Catch ex As Exception
		End Try
		Return Builder.ToString
	End Function

	Private Sub Uncache()
		If Cached Then
			' The text is handed over before FromBlock's Clear empties mvarMetadata, so nothing is
			' lost; parsing happens once, on the first read.
			FromBlock(mvarMetadata)
			mvarMetadata = ""
			Cached = False
		End If
	End Sub

	Private Sub AppendList(Builder As StringBuilder, FieldName As String, Values As List(Of String))
		For Each Value As String In Values
			' Null or empty values, which can reach the lists through GetList, are skipped.
			If Value IsNot Nothing AndAlso Value.Length > 0 Then Builder.AppendLine(FieldName & "=" & Value)
		Next
	End Sub

	'For the List fields, you can get the list directly
	Public Function GetList(FieldName As String) As List(Of String)
		Uncache()
		If FieldName Is Nothing Then Return New List(Of String)
		Select Case FieldName.Trim.ToUpperInvariant
			Case "E"
				Return List_E
			Case "C"
				Return List_C
			Case "PHYS"
				Return List_PHYS
			Case "K"
				Return List_K
			Case "R"
				Return List_R
			Case "SET"
				Return List_SET
			Case "N"
				Return List_N
			Case "S"
				Return List_S
			Case "P"
				Return List_P
			Case "Q"
				Return List_Q
			Case "O"
				Return List_O
			Case "REF"
				Return List_REF
			Case "CMT"
				Return List_CMT
			Case Else
				Return New List(Of String)
		End Select
	End Function

End Class
