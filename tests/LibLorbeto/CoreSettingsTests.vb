Imports System.IO
Imports LibLorbeto
Imports Xunit

''' <summary>The settings file: values and sets written, read back by a fresh object; a missing file.</summary>
Public Class CoreSettingsTests
    ''' <summary>
    ''' Each call names a file in a fresh folder that does not exist yet, so SaveSettings must
    ''' create the folder.
    ''' </summary>
    Private Shared Function TempFile(Name As String) As String
        Return Path.Combine(Path.GetTempPath(), "CoreSettings_" & Guid.NewGuid().ToString("N"), Name)
    End Function

    <Fact>
    Public Sub ValuesAndSetsSurviveSaveAndLoad()
        Dim FileName As String = TempFile("exporter.ybebk")
        Dim S As New clsSettings()
        ' Text with a line break and backslashes, a Boolean, a Decimal, a Single, a Color and a
        ' Date all go into one file.
        S.sSet("Blurb", "Line one" & vbCrLf & "C:\new\Calibre2\")
        S.sSet("ExportToMobi", False)
        S.sSet("IndexCardsAcross", 3D)
        S.sSet("EditorFontSize", 10.5F)
        S.sSet("EditorBG5", Color.FromArgb(12, 34, 56))
        S.sSet("PubDate", New Date(2020, 2, 29))
        S.AddToSet("ExporterTags", "alpha")
        S.AddToSet("ExporterTags", "beta")
        ' Adding alpha a second time does not grow the set. Removing beta by value leaves alpha
        ' and gamma as items 1 and 2.
        S.AddToSet("ExporterTags", "alpha")
        S.AddToSet("ExporterTags", "gamma")
        S.DeleteFromSetByValue("ExporterTags", "beta")
        S.SaveSettings(FileName)

        Dim L As New clsSettings()
        ' A fresh object loads the file and keeps its path as CurrentSettingsFile.
        Assert.True(L.LoadSettings(FileName))
        Assert.Equal(FileName, L.CurrentSettingsFile)
        Assert.Equal("Line one" & vbCrLf & "C:\new\Calibre2\", L.sGet("Blurb", ""))
        Assert.False(L.sGet("ExportToMobi", True))
        ' Keys match in any case, and the default's type sets the returned type: the Decimal 3
        ' comes back as the Integer 3.
        Assert.Equal(3, L.sGet("indexcardsacross", 0))
        Assert.Equal(10.5F, L.sGet("EditorFontSize", 10.0F))
        Assert.Equal(Color.FromArgb(12, 34, 56).ToArgb(), L.sGet("EditorBG5", Color.White).ToArgb())
        Assert.Equal(New Date(2020, 2, 29), L.sGet("PubDate", Now.Date))
        ' A missing key returns the default. So does text that cannot become the default's type:
        ' Blurb with default 7 gives 7.
        Assert.Equal("fallback", L.sGet("Missing", "fallback"))
        Assert.Equal(7, L.sGet("Blurb", 7))

        Assert.Equal(2, L.SetCount("ExporterTags"))
        Assert.Equal("alpha", L.ReadFromSet("ExporterTags", 1).ToString)
        Assert.Equal("gamma", L.ReadFromSet("ExporterTags", 2).ToString)
        ' ReadFromSet counts from 1 and returns Nothing past the last item.
        Assert.Null(L.ReadFromSet("ExporterTags", 3))

        ' The obsolete recipe converter reads set items through AllSettings by their key prefix.
        Dim Tags As New List(Of String)
        ' Each set item is also a setting of its own, keyed by the set name and an underscore,
        ' beside bookkeeping keys that start with the set name and _INDEX. The loop keeps only the
        ' items and sorts them rather than relying on the order of AllSettings.
        For Each Entry As DictionaryEntry In L.AllSettings
            Dim Sett As clsSetting = CType(Entry.Value, clsSetting)
            If Sett.Key.StartsWith("EXPORTERTAGS_", StringComparison.CurrentCultureIgnoreCase) AndAlso
               Not Sett.Key.StartsWith("EXPORTERTAGS_INDEX", StringComparison.CurrentCultureIgnoreCase) Then Tags.Add(Sett.Value.ToString)
        Next
        Tags.Sort()
        Assert.Equal({"alpha", "gamma"}, Tags.ToArray)

        ' DeleteASet also removes the items' own settings, so ExporterTags_1 is gone.
        L.DeleteASet("ExporterTags")
        Assert.Equal(0, L.SetCount("ExporterTags"))
        Assert.False(L.isSettingPresent("ExporterTags_1"))
    End Sub

    <Fact>
    Public Sub MissingFileGivesDefaultsAndSaveCreatesIt()
        Dim FileName As String = TempFile("Program.ini")
        Dim S As New clsSettings()
        S.sSet("Stale", "x")
        ' A missing file makes LoadSettings return False and drop earlier values. Every sGet then
        ' falls back to its default, and sets are empty.
        Assert.False(S.LoadSettings(FileName))
        Assert.False(S.isSettingPresent("Stale"))
        Assert.Equal("yWriterTheme.SJTheme", S.sGet("LastThemeUsed", "yWriterTheme.SJTheme"))
        Assert.Equal(0, S.SetCount("ExporterTags"))

        S.sSet("LastThemeUsed", "Dark.SJTheme")
        ' LoadSettings kept the missing file's path as CurrentSettingsFile, so saving there
        ' creates the file and its folder.
        S.SaveSettings(S.CurrentSettingsFile)
        Assert.True(File.Exists(FileName))
        Dim L As New clsSettings()
        Assert.True(L.LoadSettings(FileName))
        Assert.Equal("Dark.SJTheme", L.sGet("LastThemeUsed", ""))
    End Sub
End Class
