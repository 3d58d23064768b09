Imports LibYW7
Imports Xunit

Public Class ShippedFilesTests

    ''' <summary>
    ''' The pages Help > Manual opens (help\index.htm, help\index_ger.htm) and the zip Help > View ...
    ''' Sample Project opens stand beside the built program, and the zip's project loads.
    ''' </summary>
    <Fact>
    Public Sub HelpPagesAndSampleProjectShipBesideTheProgram()
        Dim Bin As String = IO.Path.GetDirectoryName(GetType(yWriter7.frmMain).Assembly.Location)
        Assert.True(IO.File.Exists(IO.Path.Combine(Bin, "help", "index.htm")))
        Assert.True(IO.File.Exists(IO.Path.Combine(Bin, "help", "index_ger.htm")))

        Dim Folder As String = ProjectTests.NewFolder()
        IO.Compression.ZipFile.ExtractToDirectory(IO.Path.Combine(Bin, "yW7 Sample Project.zip"), Folder)
        Dim P As New clsProject
        Assert.True(P.LoadProjV7(IO.Path.Combine(Folder, "Sample.yw7")))
        Assert.Equal(2, P.ChapterCount)
        Assert.Equal("The Letter from the North", P.Title)
        P.Clear()
    End Sub

End Class
