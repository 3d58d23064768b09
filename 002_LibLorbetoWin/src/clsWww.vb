Imports LibLorbeto.SJFile
Imports LibLorbetoWin.Globals.modGlobals


''' <summary>
''' Builds and opens web links. All opening goes through WebSiteVisit.
''' </summary>
Public Class clsWww

    ''' <summary>
    ''' The trailing slash is part of the base, so pages and the versions path are appended with no
    ''' leading slash.
    ''' </summary>
    Private LorbetoComURL As String = "http://www.lorbeto.com/"
    Private LorbetoComAuURL As String = "http://www.lorbeto.com.au/"

    '*****************************************************************************
    '* Purpose: To visit a website
    '* Parameters: URL - Destination web address or html file
    '* Returns:
    '* Assumptions:
    '*****************************************************************************
    Public Sub WebSiteVisit(ByVal URL As String)

        Try
            ' Every failure is swallowed without logging, so callers get no sign that nothing
            ' opened.
            cFile.RunFile(URL)
        Catch ex As Exception
            'View failed for some reason, just ignore it
        End Try

    End Sub

    '*****************************************************************************
    '* Purpose: To provide a style sheet "like" facility. Visits lorbeto.com ver page with fb link
    '* Parameters: Destination page name (no http strings, etc)
    '*****************************************************************************
    Public Sub FBLike(ByVal DestURL As String)
        ' DestURL goes after href= exactly as passed, followed by "&".
        WebSiteVisit("http://www.facebook.com/plugins/like.php?href=" & DestURL & "&")
    End Sub
    '*****************************************************************************
    '* Purpose: To comine and clean up a URL for use in a remote file retrieval command
    '*****************************************************************************
    Public Function CombineAndCleanURL(ByVal URLToClean As String) As String
        Dim CleanURL As String

        ' Removes every CR, LF, tab and space, including ones inside the path, e.g. "my file.txt"
        ' followed by CR LF becomes "myfile.txt".
        CleanURL = Replace(URLToClean, vbCr, "")
        CleanURL = Replace(CleanURL, vbLf, "")
        CleanURL = Replace(CleanURL, vbTab, "")
        CleanURL = Replace(CleanURL, " ", "")

        CombineAndCleanURL = CleanURL

    End Function
    '*****************************************************************************
    '* Purpose: To visit our FAQ page on the web
    '*****************************************************************************
    Public Sub ShowWhyFree()
        VisitLorbetoCom("WhyFree.html")
    End Sub
    ''' <summary>
    ''' Takes a single page argument, returns the page on www.lorbeto.com
    ''' </summary>
    ''' <param name="Page">Eg "products/minoteur.html"</param>
    Public Sub VisitLorbetoCom(ByVal Page As String)
        WebSiteVisit(LorbetoComURL & Page)
    End Sub
    ''' <summary>
    ''' Takes a single page argument, returns it on .au domain
    ''' </summary>
    ''' <param name="Page"></param>
    Public Sub VisitLorbetoComAu(ByVal Page As String)
        WebSiteVisit(LorbetoComAuURL & Page)
    End Sub
    ''' <summary>
    ''' Generates a details.txt link based on prognameBeta_details.txt
    ''' </summary>
    ''' <returns>Link, eg 'http://www.lorbeto.com/versions/Spaceface_details.txt</returns>
    ''' <param name="Beta">Beta program?</param>
    ''' <param name="Progname">Eg spaceface</param>
    ''' <remarks></remarks>
    Public Function GenDetailsLink(ByVal Progname As String, ByVal Beta As Boolean) As String
        ' With Progname "Tool" and Beta True the name is "ToolBeta_details.txt" under versions/.
        ' GenVersionLink builds the matching _current.txt name, so the two must stay in step.
        Return LorbetoComURL & "versions/" & Progname & BetaString(Beta) & "_details.txt"
    End Function
    ''' <summary>
    ''' Generates our current version link based on prognameBeta_current.txt
    ''' </summary>
    ''' <returns>Link, eg 'http://www.lorbeto.com/versions/SpacefaceBeta_current.txt</returns>
    ''' <param name="Beta">Beta program?</param>
    ''' <param name="Progname">Eg spaceface</param>
    ''' <remarks></remarks>
    Public Function GenVersionLink(ByVal Progname As String, ByVal Beta As Boolean) As String
        Return LorbetoComURL & "versions/" & Progname & BetaString(Beta) & "_current.txt"
    End Function
    ''' <summary>
    ''' Adds the Beta string if Beta
    ''' </summary>
    ''' <param name="Beta">Adds it if true</param>
    ''' <returns>Beta if true, else empty string</returns>
    ''' <remarks></remarks>
    Private Function BetaString(ByVal Beta As Boolean) As String
        ' No separator is added, so "Tool" becomes "ToolBeta", the form both link builders rely
        ' on.
        If Beta Then
            Return "Beta"
        Else
            Return ""
        End If
    End Function


End Class
