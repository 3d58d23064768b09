''' <summary>
''' Plain value types pair a locale name with a time-zone id, and a local time and a UTC time with a
''' zone id. SelectedLocaleTime combines the two. The class takes local and UTC "now" readings in
''' Setup and lists the system time zones by offset.
''' </summary>
Public Structure LocaleWithTimeZone
    Dim Name As String
    Dim TimeZoneId As String

    Public Sub New(Name As String, TimeZoneId As String)
        Me.Name = Name
        Me.TimeZoneId = TimeZoneId

    End Sub
End Structure

Public Structure TimeAndTimeZone
    Dim LocalDateTime As DateTime
    Dim UTCDateTime As DateTime
    Dim TimeZoneId As String

    Public Sub New(LocalDateTime As DateTime, UTCDateTime As DateTime, TimeZoneId As String)
        Me.LocalDateTime = LocalDateTime
        Me.UTCDateTime = UTCDateTime
        Me.TimeZoneId = TimeZoneId

    End Sub
End Structure

Public Structure SelectedLocaleTime
    Dim LocaleWithTimeZone As LocaleWithTimeZone
    Dim TimeAndTimeZone As TimeAndTimeZone

End Structure


Public Class clsGetLocaleTimes
    Dim CurrentDateTime As DateTime
    Dim UTCNow As DateTime

    Public Sub Setup()
        CurrentDateTime = DateTime.Now()
        UTCNow = DateTime.UtcNow()
    End Sub

    Public Shared Function GetTimeZones() As List(Of TimeZoneInfo)
        ' Sorting uses BaseUtcOffset, which ignores daylight saving. OrderBy is stable, so zones
        ' with equal offsets keep the system's order.
        Return TimeZoneInfo.GetSystemTimeZones().OrderBy(Function(t) t.BaseUtcOffset).ToList()

    End Function

End Class
