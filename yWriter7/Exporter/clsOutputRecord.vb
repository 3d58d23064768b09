' Holds one chapter's export output: the chapter it came from, its project record, and an ordered
' list of content records for its scenes. Exporters read chapter settings through the pass-through
' properties and call SceneDivider between scenes to get a separator in the target format. The
' HTML and LaTeX dividers are copied from the project at construction into public fields, so
' callers can change them before dividers are requested. LatexChapterTitle combines the chapter's
' title settings into text ready for LaTeX.
Imports LibLorbeto
Imports LibLorbeto.Globals
Imports LibYW7

Namespace Exporter
Public Class clsOutputRecord

    Public SourceProjectRecord As clsProjectRecord
    ''' <summary>
    ''' Scene content in output order. SceneDivider indexes into this list, so its positions must
    ''' match the SceneIndex values callers pass.
    ''' </summary>
    Public Content As New List(Of clsContentRecord)

    Public SourceChapter As clsChapter
    Public Property EmbeddedChapterTitleRemoved As Boolean
    Private ReadOnly Property Project As LibYW7.clsProject
        Get
            Return SourceProjectRecord.Project
        End Get
    End Property

    Public ReadOnly Property BookTitle As String
        Get
            Return Project.Title
        End Get
    End Property

    Public ReadOnly Property AuthorName As String
        Get
            Return Project.AuthorName
        End Get
    End Property

    ''' <summary>
    ''' Gives no divider after the last scene, or when the next scene is marked to join the previous
    ''' one. For example, with three records SceneIndex 2 yields "", and SceneIndex 0 checks record
    ''' 1. Export types that are not listed also yield an empty string.
    ''' </summary>
    Public Function SceneDivider(ExportType As LibYW7.eGenerateType, SceneIndex As Integer) As String
        If SceneIndex = Content.Count - 1 Then Return ""

        If Content(SceneIndex + 1).EffectiveAppendToPrevious Then
            Return ""
        End If

        Select Case ExportType
            Case eGenerateType.Docx
                Return vbNewLine & Project.DocxSceneDivider & vbNewLine
            Case eGenerateType.Html
                Return "<p class='centered'><br><br>" & HTMLDividerAfterPathFix & "<br><br></p>"
            Case eGenerateType.Latex
                Return BuildLatexSceneSep(LatexDividerAfterPathFix)
            Case eGenerateType.RTF
                Return Project.RTFSceneDivider
            Case eGenerateType.ePub, eGenerateType.Text
                Return vbNewLine & "* * *" & vbNewLine & vbNewLine
        End Select

        Return ""
    End Function

    Private Function BuildLatexSceneSepMemoirOnly(LatexSceneDivider As String) As String
        Dim out As String = "\setsubsecheadstyle{\bfseries\centering}" & vbNewLine

        Dim strD As String = LatexSceneDivider
        ' Escapes # for LaTeX, then collapses any resulting \\# back to \#, so a divider already
        ' written as \# is not escaped twice: "#" becomes "\#", and "\#" becomes "\\#" and then
        ' "\#".
        strD = Replace(strD, "#", "\#")
        strD = Replace(strD, "\\#", "\#")

        Return out & "\setsubsecheadstyle{\bfseries\centering}" &
            "\subsection*{}" &
            "\begin{center}" &
            strD &
            "\end{center}"
    End Function

    Private Function BuildLatexSceneSep(LatexSceneDivider As String) As String
        Dim out As String = ""

        Dim strD As String = LatexSceneDivider
        ' Uses the same two-step # escaping as the memoir variant, without the heading-style
        ' lines.
        strD = Replace(strD, "#", "\#")
        strD = Replace(strD, "\\#", "\#")

        Return out & "\subsection*{}" &
            "\begin{center}" &
            strD &
            "\end{center}"
    End Function

    Public ReadOnly Property SuppressTitle As Boolean
        Get
            Return SourceChapter.SuppressChapterTitle
        End Get
    End Property

    Public ReadOnly Property SuppressBreak As Boolean
        Get
            Return SourceChapter.SuppressChapterBreak
        End Get
    End Property

    Public ReadOnly Property UseLatexChapterTitle As Boolean
        Get
            Return SourceChapter.UseLatexChapterTitle
        End Get
    End Property

    Public ReadOnly Property NarrativeChapter As Boolean
        Get
            Return modFrontAndBackmatter.ChapterIsInNarrative(SourceProjectRecord.Project, SourceChapter.ID)
        End Get
    End Property

    Public ReadOnly Property ChapterType As LibYW7.ChapterOrSceneType
        Get
            Return SourceChapter.Type
        End Get
    End Property

    Public ReadOnly Property ChapterTitle As String
        Get
            Return SourceChapter.Title
        End Get
    End Property

    Public ReadOnly Property HasChapterTitle As Boolean
        Get
            Return Not SuppressTitle
        End Get
    End Property

    Public ReadOnly Property NeedsChapterPage As Boolean
        Get
            ' A chapter page is needed unless the chapter suppresses its break.
            If SuppressBreak Then Return False
            Return True
        End Get
    End Property

    Public ReadOnly Property LatexChapterTitle As String
        Get
            If SuppressTitle Then Return ""

            Dim t As String
            ' With a custom LaTeX title, the chapter's template has its [Title] placeholder filled
            ' with the plain title.
            If UseLatexChapterTitle Then
                t = SourceChapter.LatexChapterTitle
                t = t.Replace("[Title]", SourceChapter.Title)
            Else
                t = SourceChapter.Title
            End If

            ' Straight double quotes are replaced, in alternation, by LaTeX's `` and '' quote
            ' marks, so "Dawn" becomes ``Dawn''.
            t = cText.ReplaceAlternatingMarkers(t, ascii_DblQuote, "``", "''")

            Return t
        End Get
    End Property


    Public Property EmbeddedChapterTitle As String = ""


    Sub New(P As clsProjectRecord, C As clsChapter)
        SourceChapter = C
        SourceProjectRecord = P

        ' VB runs the field initializers below before this body, so the empty defaults do not
        ' overwrite these project values.
        HTMLDividerAfterPathFix = Project.HtmlSceneDivider
        LatexDividerAfterPathFix = Project.LatexSceneDivider
    End Sub

    Public HTMLDividerAfterPathFix As String = ""
    Public LatexDividerAfterPathFix As String = ""

End Class
End Namespace
