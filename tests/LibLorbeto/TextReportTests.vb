Imports System.IO
Imports LibLorbeto
Imports Xunit

Public Class TextReportTests
    ' Every printed report is built as HTML through clsReport, its tables as wide as Reports > Set report width stores.
    <Fact>
    Public Sub Report_WritesHtmlWithTable()
        ' The width is read when the report is constructed. The setting is removed right after,
        ' yet the table still carries 1000.
        Globals.modGlobals.cSettings.sSet("ReportWidth", 1000)
        ' Angle brackets in the title must come out escaped both in <title> and in the heading.
        Dim R As New clsReport("Brief <Synopsis>")
        Globals.modGlobals.cSettings.DeleteSettingByName("ReportWidth")
        R.AddTitle()
        R.SetTableBorder(0)
        R.OpenTable("cellpadding=5")
        R.OpenRow()
        R.AddCell(R.Bold("Chapter"), R.Class_Header)
        ' A cell with no content is written as &nbsp;.
        R.AddCell()
        R.CloseRow()
        R.OpenRow()
        R.OpenCell("colspan=2")
        ' With True, each CRLF in the text becomes "<br />".
        R.AddText("line 1" & vbCrLf & "line 2", True)
        R.CloseCell()
        R.CloseRow()
        R.CloseTable()
        R.AddFooter("Writer")

        Dim Html As String = R.ReportContent
        Assert.StartsWith("<!DOCTYPE html>", Html)
        Assert.Contains("<title>Brief &lt;Synopsis&gt;</title>", Html)
        Dim Expected() As String = {"<h1 class='centered'>Brief &lt;Synopsis&gt;</h1>", "<table border='0' width='1000' cellpadding=5>", "<tr>",
            "<td class='header'><b>Chapter</b></td>", "<td>&nbsp;</td>", "</tr>", "<tr>", "<td colspan=2>", "line 1<br />", "line 2",
            "</td>", "</tr>", "</table>", "<hr />", "Writer - ", "</body>", "</html>"}
        ' Pos carries over from one search to the next, so each part must appear after the
        ' previous one. Only order is checked, not adjacency.
        Dim Pos As Integer = 0
        For Each Part In Expected
            Pos = Html.IndexOf(Part, Pos, StringComparison.Ordinal)
            Assert.True(Pos >= 0, "missing or out of order: " & Part)
        Next
    End Sub

    ' Forms and messages are translated through the loaded language file.
    <Fact>
    Public Sub Lang_LoadsLanguageFileAndTranslates()
        Dim AppFolder As String = Path.Combine(Path.GetTempPath(), "lllang_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(AppFolder, "Languages"))
        Try
            ' The file is written in UTF-16. "||" separates source from translation, "^m" stands
            ' for a line break, and an empty translation falls back to the source text.
            File.WriteAllText(Path.Combine(AppFolder, "Languages", "Deutsch.txt"),
                "# frmMain" & vbCrLf & "Chapter||Kapitel" & vbCrLf & "Two^mlines||Zwei^mZeilen" & vbCrLf & "Untranslated||" & vbCrLf, Text.Encoding.Unicode)
            ' Template.txt sits in the same folder but is not counted, leaving Deutsch as language
            ' 1.
            File.WriteAllText(Path.Combine(AppFolder, "Languages", "Template.txt"), "Chapter||" & vbCrLf)
            Dim L As New clsLang
            L.Init(AppFolder)
            Assert.Equal(1, L.LanguageCount())
            Assert.Equal("Deutsch", L.LanguageTitle(1))
            Assert.Equal("Chapter", L.GetTranslation("Chapter"))

            ' The lower-case name still selects the language, and CurrentLanguage reports the
            ' title as the file names it.
            L.SetLanguage("deutsch")
            Assert.Equal("Deutsch", L.CurrentLanguage)
            ' The second argument is appended after the translated text.
            Assert.Equal("Kapitel:", L.GetTranslation("Chapter", ":"))
            Assert.Equal("Zwei" & vbCrLf & "Zeilen", L.GetTranslation("Two" & vbCrLf & "lines"))
            Assert.Equal("Untranslated", L.GetTranslation("Untranslated"))

            ' Index 0 is English, which returns source text unchanged.
            L.SetLanguage(0)
            Assert.Equal("English", L.CurrentLanguage)
            Assert.Equal("Chapter", L.GetTranslation("Chapter"))
        Finally
            Directory.Delete(AppFolder, True)
        End Try
    End Sub
End Class
