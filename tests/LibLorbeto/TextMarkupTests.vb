Imports System.Windows.Forms
Imports LibLorbeto
Imports Xunit

Public Class TextMarkupTests
    ' RTF as a RichTextBox writes it: formatting toggles, an escaped accent and a closing \par.
    Private Const EditorRtf As String = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf &
        "\viewkind4\uc1\pard\f0\fs20 Plain \b bold\b0  and \i italic\i0 .\par" & vbCrLf &
        "\pard\qc Caf\'e9 \ul under\ulnone\par" & vbCrLf & "}"

    ' The editor saves a scene with RTFToMarkup and loads it back with MarkupToRTF.
    <Fact>
    Public Sub RtfToMarkupToRtf_KeepsBoldItalicAndParagraphs()
        Dim cRTF As New clsRTF
        Dim Markup As String = cRTF.RTFToMarkup(EditorRtf)
        Assert.Equal("Plain [b]bold[/b] and [i]italic[/i]." & vbCrLf & "[c]Café [u]under[/u][/c]", Markup)

        Dim Rtf As String = cRTF.MarkupToRTF(Markup, New LibLorbeto.RTB.Font("Arial", 12))
        Assert.Equal(Markup, cRTF.RTFToMarkup(Rtf))

        ' Under the editor's own control, load and save keep the text and formatting, with no
        ' line added.
        Dim Scene As String = "Plain [b]bold[/b] and [i]italic[/i]." & vbCrLf & "Second [u]line[/u]"
        Using Box As New RichTextBox
            Box.Rtf = cRTF.MarkupToRTF(Scene, New LibLorbeto.RTB.Font("Arial", 12))
            Assert.Equal("Plain bold and italic." & vbLf & "Second line", Box.Text)
            Box.Select(6, 4)
            Assert.True(Box.SelectionFont.Bold)
            Assert.Equal(Scene, cRTF.RTFToMarkup(Box.Rtf))
        End Using
    End Sub

    ' Tags left open across a line break are closed and opened again on each line; text that
    ' is not RTF passes through as markup.
    <Fact>
    Public Sub RtfToMarkup_BalancesEachLineAndPassesPlainText()
        Dim cRTF As New clsRTF
        Dim Rtf As String = "{\rtf1\ansi{\fonttbl{\f0 Arial;}}\pard\b one\par two\b0\par}"
        Assert.Equal("[b]one[/b]" & vbCrLf & "[b]two[/b]", cRTF.RTFToMarkup(Rtf))
        Assert.Equal("just [i]text[/i]", cRTF.RTFToMarkup("just [i]text[/i]"))
        Assert.Equal("one" & vbCrLf & "two", cRTF.StripMarkupFormatting(cRTF.RTFToMarkup(Rtf)))
    End Sub

    ' The HTML and e-book exports turn scene markup into paragraphs.
    <Fact>
    Public Sub MarkupToHTMLExport_WritesParagraphsAlignmentAndInlineTags()
        Dim Html As String = New clsMarkupToHTML().MarkupToHTMLExport(
            "[c]* * *[/c]" & vbCrLf & "[i]She said" & vbCrLf & "A & B[/i] <ok>" & vbCrLf & vbCrLf & "[pb]", True)
        Assert.Equal(
            "<p class='centered'>* * *</p>" & vbCrLf &
            "<p><i>She said</i></p>" & vbCrLf &
            "<p><i>A &amp; B</i> &lt;ok&gt;</p>" & vbCrLf &
            "<p>&nbsp;</p>" & vbCrLf &
            "[pb]", Html)
        ' Without encoding, HTML typed into the scene stays HTML.
        Assert.Equal("<p>a <b>b</b> <br></p>", New clsMarkupToHTML().MarkupToHTMLExport("a [b]b[/b] <br>", False))
    End Sub

    ' Pasting HTML into the editor goes through HTMLToMarkupNew.
    <Fact>
    Public Sub HTMLToMarkupNew_KeepsKnownTagsAndLineBreaks()
        Dim Markup As String = New clsRTF().HTMLToMarkupNew("<p>One <strong>two</strong>" & vbLf & "<em>three</em></p><p>A&amp;B&nbsp;<span>c</span></p>")
        Assert.Equal("One [b]two[/b] [i]three[/i]" & vbCrLf & "A&B c", Markup)
    End Sub

    ' Plain-text mode in the editor wraps a selection in tags and tidies them.
    <Fact>
    Public Sub TidyMarkupTagFormatting_MovesSpacesOutsideTheTags()
        Assert.Equal(" [b]word[/b] ", modMarkupRoutines.TidyMarkupTagFormatting(Nothing, "[b] word [/b]", "[/b]"))
        Assert.Equal("x", modMarkupRoutines.TidyMarkupTagFormatting(Nothing, "x[b][/b]", "[/b]"))
        Assert.Equal("a b", modMarkupRoutines.StripMarkupHighlighting(Nothing, "[h2]a[/h2] [h]b[/h]"))
    End Sub
End Class
