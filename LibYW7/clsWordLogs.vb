' Keeps the project's daily word-count history as a collection of day entries keyed by a date
' string with no time, one entry per working day. UpdateCount replaces the current day's entry,
' with times up to 5:30am counted toward the previous day by WorkingLate, and LatestDiff reports
' the growth between the last two entries. The whole log goes to and from a <WCLog> XML block, and
' PruneWordLogs trims it from the front.
Imports LibLorbeto
Imports LibLorbeto.XMLClasses
Imports LibLorbeto.Globals
Imports LibLorbeto.Compat

Public Class clsWordLogs
    Implements System.Collections.IEnumerable

    Public Const OpenTag As String = "<WCLog>"
    Public Const CloseTag As String = "</WCLog>"

    Private mvarCol As clsCollection(Of clsWordLog)

    Public Sub New()
        mvarCol = New clsCollection(Of clsWordLog)
    End Sub

    Public Sub Clear()
        mvarCol.Clear()
    End Sub

    ''' <summary>
    ''' A limit under 10 is ignored. Otherwise entries are removed from the front until at most
    ''' MaxCount remain, so 15 entries with a limit of 12 lose their first 3; any error is
    ''' swallowed.
    ''' </summary>
    Public Sub PruneWordLogs(MaxCount As Integer)

        Try

            If MaxCount < 10 Then Exit Sub

            Do Until mvarCol.Count <= MaxCount
                mvarCol.Remove(mvarCol.FirstIndex)
            Loop

        Catch ex As Exception

        End Try

    End Sub

    Public Function CreateFromXML(XMLData As String) As Boolean

        Dim objWordLog As clsWordLog
        Dim strArr() As String
        Dim intIndex As Integer

        CreateFromXML = True
        Try
            Clear()
            ' With no WCLog tag the log is simply left empty and the result stays True, so
            ' projects without a word log load normally.
            If Instr(XMLData, OpenTag, CompareMethod.Text) = 0 Then Exit Function

            ReDim strArr(1)

            cXML.ExtractXMLArray(XMLData, OpenTag, CloseTag, "</WC>", strArr)

            For intIndex = 0 To strArr.Length - 1
                If Instr(1, strArr(intIndex), "<WC>", CompareMethod.Text) > 0 Then
                    objWordLog = New clsWordLog
                    objWordLog.CreateFromXML(strArr(intIndex))
                    ' Each entry is keyed by its date string without time, the same form
                    ' UpdateCount and CountonDateWithTime look up.
                    mvarCol.Add(objWordLog, modDateTime.DateToStringNoTime(objWordLog.LogDate))
                End If
            Next intIndex
            strArr = Nothing

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            CreateFromXML = False
        End Try

    End Function

    Public Function DataAsXML() As String

        Dim strData As String = ""
        Dim objWordLog As clsWordLog
        Dim index As Integer

        Try
            With New Text.StringBuilder
                .AppendLine(vbTab & OpenTag)

                For index = mvarCol.FirstIndex To mvarCol.LastIndex
                    objWordLog = mvarCol.Item(index)
                    .AppendLine(objWordLog.DataAsXML)
                Next index

                .AppendLine(vbTab & CloseTag)
                DataAsXML = .ToString()
            End With

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Sub UpdateCount(WordCountExclUnused As Integer, WordCountWithUnused As Integer)
        UpdateCount(WordCountExclUnused, WordCountWithUnused, Date.Now.Date, Date.Now.TimeOfDay)
    End Sub

    Public Sub UpdateCount(WordCountExclUnused As Integer, WordCountWithUnused As Integer, CountDate As Date, CountTime As TimeSpan)

        ' Moves early-morning counts to the previous day: a count taken at 02:00 is stored under
        ' the day before, while one taken at 06:00 stays on its own date.
        CountDate = WorkingLate(CountDate, CountTime)
        Dim strKey As String = modDateTime.DateToStringNoTime(CountDate)
        Dim objWordcount As New clsWordLog

        Try

            ' Removing any existing entry for the key keeps only one entry per day, so the latest
            ' count for a day replaces earlier ones instead of clashing with them.
            If mvarCol.Contains(strKey) Then mvarCol.Remove(strKey)

            objWordcount.LogDate = CountDate
            objWordcount.WordCount = WordCountExclUnused
            objWordcount.TotalWordCount = WordCountWithUnused

            mvarCol.Add(objWordcount, strKey)

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Hands out the inner collection itself, so changes a caller makes to it change this log too.
    ''' </summary>
    Public ReadOnly Property Col() As clsCollection(Of clsWordLog)
        Get
            Col = mvarCol
        End Get
    End Property

    ''' <summary>
    ''' Takes a full date and time, applies the same 5:30am rule as UpdateCount, and returns 0 when
    ''' that working day has no entry.
    ''' </summary>
    Public Function CountonDateWithTime(LogDate As Date, WithUnused As Boolean) As Integer

        LogDate = WorkingLate(LogDate.Date, LogDate.TimeOfDay)
        Dim strKey As String = modDateTime.DateToStringNoTime(LogDate.Date)

        If mvarCol.Contains(strKey) Then
            With mvarCol.Item(strKey)
                If WithUnused Then
                    CountonDateWithTime = .TotalWordCount
                Else
                    CountonDateWithTime = .WordCount
                End If
            End With
        Else
            CountonDateWithTime = 0
        End If
    End Function

    Private Function WorkingLate(dDate As Date, tTime As TimeSpan) As Date

        Dim tLate As New TimeSpan(0, 5, 30, 0) ' i.e. 5.30am

        ' A time of exactly 5:30 still counts as the previous day; the shift uses the date part,
        ' while an unshifted value is returned as passed in.
        If tTime <= tLate Then dDate = dDate.Date.AddDays(-1)
        WorkingLate = dDate

    End Function

    Public Function LatestDiff(WithUnused As Boolean) As Integer

        Try
            ' Reads entries by 1-based position, treating the last as the latest and the one
            ' before it as the previous day.
            If mvarCol.Count = 0 Then
                LatestDiff = 0
            ElseIf mvarCol.Count = 1 Then
                Dim latestWC As clsWordLog = mvarCol.Item(1)
                If WithUnused Then
                    LatestDiff = latestWC.TotalWordCount
                Else
                    LatestDiff = latestWC.WordCount
                End If
                If latestWC.LogDate < WorkingLate(System.DateTime.Now.Date, Date.Now.TimeOfDay) Then
                    LatestDiff = 0
                End If
            Else
                Dim latestWC As clsWordLog = mvarCol.Item(mvarCol.Count)
                Dim nextlatest As clsWordLog = mvarCol.Item(mvarCol.Count - 1)
                If WithUnused Then
                    ' For example, a previous total of 1000 and a latest total of 1250 give 250.
                    LatestDiff = latestWC.TotalWordCount - nextlatest.TotalWordCount
                Else
                    LatestDiff = latestWC.WordCount - nextlatest.WordCount
                End If
                ' An entry dated before the current working day means nothing has been logged yet
                ' today, so the difference is reported as 0.
                If latestWC.LogDate < WorkingLate(System.DateTime.Now.Date, Date.Now.TimeOfDay) Then
                    LatestDiff = 0
                End If
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            LatestDiff = 0
        End Try

    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mvarCol.GetEnumerator
    End Function

End Class
