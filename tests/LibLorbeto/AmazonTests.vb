Imports LibLorbeto
Imports Xunit

Public Class AmazonTests
    ''' <summary>Keeps the address it is asked to open instead of opening it.</summary>
    Private Class OpenedFile
        Inherits SJFile.clsFile
        Public Opened As String
        Public Overrides Sub RunFile(Filename As String, Optional WorkingFolder As String = "")
            Opened = Filename
        End Sub
    End Class

    ' The Gutenberg catalogue's Amazon button searches for the book's title and author; "by" is
    ' dropped as a word, not cut out of "Moby".
    <Fact>
    Public Sub SeekOnAmazon_DropsByOnlyAsAWord()
        Dim Before As SJFile.clsFile = Globals.modGlobals.cFile
        Dim F As New OpenedFile
        Globals.modGlobals.cFile = F
        Try
            Call New clsAmazon().SeekOnAmazon("Moby Dick by Herman Melville", True, "tag")
        Finally
            Globals.modGlobals.cFile = Before
        End Try
        Assert.Contains("keywords=Moby%20Dick%20Herman%20Melville&", F.Opened)
    End Sub
End Class
