' Keeps the FTP upload sites in a Collection keyed by each site's Name, so one name maps to at
' most one entry. LoadSites rebuilds the collection from a file of SITE fragments, and SaveSites
' writes it back in the same wrapped form. Lookups return a placeholder named Unknown rather than
' Nothing when a name or index is missing.
Imports LibLorbetoWin.Globals

Namespace FTPUpload

Public Class clsSites
    Implements IEnumerable

    Public Const OpenTag As String = "<SITES>"
    Public Const CloseTag As String = "</SITES>"
    Private colSites As New Collection
    Public Function Sites() As Collection
        Sites = colSites
    End Function

    Public Function SiteCount() As Integer
        SiteCount = colSites.Count
    End Function

    ''' <summary>
    ''' Because an existing entry with the same name is removed first, adding that name again
    ''' overwrites the old entry and moves it to the end of the order.
    ''' </summary>
    Public Sub AddSite(ByRef cSite As clsSite)
        If colSites.Contains(cSite.Name) Then
            colSites.Remove(cSite.Name)
        End If
        colSites.Add(cSite, cSite.Name)
    End Sub

    Public Sub RemoveSite(ByRef cSite As clsSite)
        If colSites.Contains(cSite.Name) Then
            colSites.Remove(cSite.Name)
        End If
    End Sub

    Public Sub RemoveSite(ByVal Sitename As String)
        If colSites.Contains(Sitename) Then
            colSites.Remove(Sitename)
        End If
    End Sub

    Public Function SiteByName(ByVal SiteName As String) As clsSite
        If colSites.Contains(SiteName) Then
            SiteByName = colSites(SiteName)
        Else
            SiteByName = New clsSite
            SiteByName.Name = "Unknown"
        End If
    End Function

    ''' <summary>
    ''' Collection indexes start at 1, so valid values run from 1 to SiteCount; 0 or anything past
    ''' the count yields the Unknown placeholder.
    ''' </summary>
    Public Function SiteByIndex(ByVal Index As Integer) As clsSite
        If Index > 0 And Index <= colSites.Count Then
            SiteByIndex = colSites(Index)
        Else
            SiteByIndex = New clsSite
            SiteByIndex.Name = "Unknown"
        End If
    End Function

    Public Function LoadSites(ByVal Filename As String) As Boolean

        ' Loading replaces the list rather than merging into it. A fragment whose name is already
        ' loaded makes Collection.Add raise an error.
        colSites.Clear()
        Dim str As String = ""
        Dim arrSites(1) As String
        Dim strSite As String = ""
        cFile.ReadTextAuto(Filename, str, True)
        ReDim arrSites(1)
        cXML.ExtractXMLArray(str, OpenTag, CloseTag, "</SITE>", arrSites)
        Dim cSite As clsSite
        For Each strSite In arrSites
            If InStr(strSite, "<SITE>", CompareMethod.Text) > 0 Then
                cSite = New clsSite
                cSite.CreateFromXML(strSite)
                colSites.Add(cSite, cSite.Name)
            End If
        Next
        Return True
    End Function

    Public Function SaveSites(ByVal Filename As String) As Boolean
        Dim str As New System.Text.StringBuilder
        str.AppendLine(OpenTag)
        For Each oSite As clsSite In colSites
            str.Append(oSite.DataAsXML())
        Next
        str.AppendLine(CloseTag)
        cFile.WriteUnicodeForced(Filename, str.ToString)
        Return True
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        GetEnumerator = colSites.GetEnumerator
    End Function


End Class
End Namespace
