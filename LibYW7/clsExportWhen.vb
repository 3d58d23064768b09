' Decides which output formats something is exported to, using a set of enabled eGenerateType
' values plus a Never flag. The Allow and Deny methods edit the set through EnableType and
' DisableType, and IsFor answers the query: Never wins, an empty set means every type, otherwise
' only listed types match.
Imports LibLorbeto

Public Class clsExportWhen

    Private ReadOnly EnabledTypes As New HashSet(Of eGenerateType)
    Public Property Never As Boolean = False
    ''' <summary>
    ''' True only when no type is listed and Never is off; removing the last listed type therefore
    ''' makes it true again.
    ''' </summary>
    Public ReadOnly Property Always As Boolean
        Get
            Return EnabledTypes.Count = 0 AndAlso Not Never
        End Get
    End Property

    Public Sub AllowAll()
        EnabledTypes.Clear()
        Never = False
    End Sub

    Public Sub DenyAll()
        EnabledTypes.Clear()
        Never = True
    End Sub

    ''' <summary>
    ''' Enabling any type clears Never, so DenyAll followed by AllowHTML matches HTML only.
    ''' </summary>
    Private Sub EnableType(type As eGenerateType)
        If Not EnabledTypes.Contains(type) Then EnabledTypes.Add(type)
        Never = False
    End Sub

    Private Sub DisableType(type As eGenerateType)
        EnabledTypes.Remove(type)
    End Sub

    Public Sub AllowRTF()
        EnableType(eGenerateType.RTF)
    End Sub

    Public Sub DenyRTF()
        DisableType(eGenerateType.RTF)
    End Sub

    Public Sub AllowRTFChapters()
        EnableType(eGenerateType.RTFChapters)
    End Sub

    Public Sub DenyRTFChapters()
        DisableType(eGenerateType.RTFChapters)
    End Sub

    Public Sub AllowHTML()
        EnableType(eGenerateType.HTML)
    End Sub

    Public Sub DenyHTML()
        DisableType(eGenerateType.HTML)
    End Sub

    Public Sub AllowText()
        EnableType(eGenerateType.PlainText)
    End Sub

    Public Sub DenyText()
        DisableType(eGenerateType.PlainText)
    End Sub

    Public Sub AllowLaTeX()
        EnableType(eGenerateType.Latex)
    End Sub

    Public Sub DenyLaTeX()
        DisableType(eGenerateType.Latex)
    End Sub

    Public Sub AllowDocX()
        EnableType(eGenerateType.DocX)
    End Sub

    Public Sub DenyDocX()
        DisableType(eGenerateType.DocX)
    End Sub

    Public Sub AllowMarkup()
        EnableType(eGenerateType.Markup)
    End Sub

    Public Sub DenyMarkup()
        DisableType(eGenerateType.Markup)
    End Sub

    ''' <summary>
    ''' Same effect as AllowAll.
    ''' </summary>
    Public Sub Clear()
        EnabledTypes.Clear()
        Never = False
    End Sub

    Public Function IsFor(ExportType As eGenerateType) As Boolean
        If Never Then Return False
        If Always Then Return True

        Return EnabledTypes.Contains(ExportType)
    End Function

End Class
