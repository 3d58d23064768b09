' Keeps the list of FTP sites keyed by site name and stores it in one file. LoadSites clears the
' list, splits the file text into SITE blocks and builds a clsSite from each. SaveSites writes
' every site's DataAsXML output between SITES tags, in the form LoadSites reads back. Lookups by a
' missing name or index return a blank site named Unknown instead of Nothing.
Imports System.Text
Imports LibLorbeto
Imports LibLorbetoWin.Globals.modGlobals


Namespace FTPUpload
Public Class clsSites
    Implements IEnumerable

    Public Const OpenTag As String = "<SITES>"
    Public Const CloseTag As String = "</SITES>"

    ''' <summary>
    ''' Entries are keyed by each site's Name.
    ''' </summary>
    Private colSites As New clsCollection(Of clsSite)

    Public Function Sites() As clsCollection(Of clsSite)
        Return colSites
    End Function

    Public Function SiteCount() As Integer
        Return colSites.Count
    End Function
    ''' <summary>
    ''' Adding a site whose name is already present first removes the old entry, so the list keeps
    ''' one site per name.
    ''' </summary>
    Public Sub AddSite(ByRef cSite As clsSite)
        If colSites.Contains(cSite.Name) Then
            colSites.Remove(cSite.Name)
        End If
        colSites.Add(cSite, cSite.Name)
    End Sub

    ''' <summary>
    ''' Only the name is used, so whichever stored site has that name is removed; a name not present
    ''' is ignored.
    ''' </summary>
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

    ''' <summary>
    ''' A missing name gives a new site named Unknown that is not added to the list, so callers
    ''' cannot detect a miss by testing for Nothing.
    ''' </summary>
    Public Function SiteByName(ByVal SiteName As String) As clsSite
        Dim cSite As clsSite
        If colSites.Contains(SiteName) Then
            cSite = colSites.Item(SiteName)
        Else
            cSite = New clsSite
            cSite.Name = "Unknown"
        End If
        Return cSite
    End Function

    Public Function SiteByIndex(ByVal Index As Integer) As clsSite
        Dim cSite As clsSite
        ' The index is one-based: with three sites, 1 to 3 are valid, while 0 or 4 fall through to
        ' the Unknown site.
        If Index > 0 And Index <= colSites.Count Then
            cSite = colSites.Item(Index)
        Else
            cSite = New clsSite
            cSite.Name = "Unknown"
        End If
        Return cSite
    End Function

    ' Loads all site data from Filename.
    Public Function LoadSites(ByVal Filename As String) As Boolean
        Dim strXML As String
        Dim strSites() As String
        Dim strOneSite As String = ""
        Dim csXML As clsSite

        ' The list is cleared before reading, so the sites held before the call are gone whatever
        ' the file contains.
        colSites.Clear()

        strXML = ""
        cFile.ReadTextAuto(Filename, strXML, True)
        ReDim strSites(1)
        cXML.ExtractXMLArray(strXML, clsSites.OpenTag, clsSites.CloseTag, clsSite.CloseTag, strSites)
        For Each strOneSite In strSites
            ' Only pieces containing the SITE open tag, in any letter case, become sites; any
            ' other piece is skipped.
            If (InStr(strOneSite, clsSite.OpenTag, CompareMethod.Text) > 0) Then
                csXML = New clsSite
                csXML.CreateFromXML(strOneSite)
                ' Uses Add directly rather than AddSite, so a name that appears twice in the file
                ' does not go through the remove-then-add step.
                colSites.Add(csXML, csXML.Name)
            End If
        Next
        Return True

    End Function


    ' Saves all site data to Filename.
    Public Function SaveSites(ByVal Filename As String) As Boolean
        Dim sb As New StringBuilder
        sb.AppendLine(clsSites.OpenTag)
        For Each s As clsSite In colSites
            sb.Append(s.DataAsXML)
        Next
        sb.AppendLine(clsSites.CloseTag)

        ' The result is True whatever happens in the write.
        cFile.WriteUnicodeForced(Filename, sb.ToString)
        Return True

    End Function
    ''' <summary>
    ''' Enumerating a clsSites walks colSites, so For Each over it yields clsSite objects.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return colSites.GetEnumerator
    End Function
End Class
End Namespace
