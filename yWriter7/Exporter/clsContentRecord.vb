' Carries one scene's text through an export in three stages, each with its own type. RawContent
' keeps the scene's markup, LoadedContent holds the text the record was built or split with, and
' CurrentContent holds the working text that later steps rewrite. Scene settings such as
' ExportWhen, scene type and exporter tags are read live from SourceScene. ExtractInlineCode swaps
' embedded <rtf>, <htm> and <tex> blocks for numbered placeholders kept in InlineCode, and
' RestoreInlineCode must then run on the same record to return each block for its own format.
Imports System.Text.RegularExpressions

Namespace Exporter

    Public Class clsContentRecord
        Public SourceProjectRecord As clsProjectRecord
        Public SourceScene As LibYW7.clsScene

        Private _ProjectInclude As clsProjectInclude
        Public ReadOnly Property ProjectInclude As clsProjectInclude
            Get
                Return _ProjectInclude
            End Get
        End Property
        Public ReadOnly Property IsProjectInclude As Boolean
            Get
                Return ProjectInclude IsNot Nothing
            End Get
        End Property

        ''' <summary>
        ''' True when "[" and "]" both appear anywhere, in any order, so "a]b[c" also counts.
        ''' </summary>
        Public Function HasMarkup() As Boolean
            If CurrentContent.Contains("[") AndAlso CurrentContent.Contains("]") Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' MemberwiseClone is shallow: the copy shares SourceScene, SourceProjectRecord and the
        ''' InlineCode list, so extracting inline code on either record rewrites the list seen by
        ''' both.
        ''' </summary>
        Public Function CreateSplitRecord(Content As String) As clsContentRecord
            Dim newRecord As clsContentRecord = CType(Me.MemberwiseClone(), clsContentRecord)
            newRecord.LoadedContent = Content
            newRecord.CurrentContent = Content
            Return newRecord
        End Function

        Public Function IsContentFor(ExportType As LibYW7.eGenerateType) As Boolean
            Return ExportWhen.IsFor(ExportType)
        End Function

        Public ReadOnly RawContent As String
        Public ReadOnly RawType As LibYW7.eGenerateType
        Public LoadedContent As String
        Public LoadedType As LibYW7.eGenerateType
        Public CurrentType As LibYW7.eGenerateType
        Public CurrentContent As String
        ' Replace inline code 
        Public InlineCode As New List(Of clsInlineCode)()

        ''' <summary>
        ''' Nothing means no override was set, so the getter falls back to the scene's own setting
        ''' on every read.
        ''' </summary>
        Private mvarAppendToPrevious As Boolean?
        Public Property EffectiveAppendToPrevious As Boolean
            Get
                If mvarAppendToPrevious.HasValue Then
                    Return mvarAppendToPrevious.Value
                Else
                    Return SourceScene.AppendToPrevious
                End If
            End Get
            Set(value As Boolean)
                mvarAppendToPrevious = value
            End Set
        End Property
        Public ReadOnly Property ExportWhen As LibYW7.clsExportWhen
            Get
                Return SourceScene.ExportWhen
            End Get
        End Property

        Public ReadOnly Property SceneType As LibYW7.ChapterOrSceneType
            Get
                Return SourceScene.Type
            End Get
        End Property
        Public ReadOnly Property UseExporterTags As Boolean
            Get
                Return SourceScene.UseExporterTags
            End Get
        End Property

        Public ReadOnly Property ExporterTags As LibLorbeto.clsCollection(Of String)
            Get
                Return SourceScene.ActiveExporterTags
            End Get
        End Property
        ''' <summary>
        ''' With tags switched off every record passes; otherwise at least one pair must match after
        ''' trimming and ignoring case, so " Print" matches "print", while an empty list on either
        ''' side fails.
        ''' </summary>
        Public Function PassesExporterTags(ActiveTags As LibLorbeto.clsCollection(Of String)) As Boolean
            If Not UseExporterTags Then Return True
            For Each MyExporterTag In ExporterTags
                For Each ActiveTag In ActiveTags
                    If String.Equals(MyExporterTag.Trim, ActiveTag.Trim, StringComparison.OrdinalIgnoreCase) Then
                        Return True
                    End If
                Next
            Next
            Return False
        End Function

        Public Function CreateWithoutChapterMarker() As clsContentRecord
            Dim newRecord As clsContentRecord = CType(Me.MemberwiseClone(), clsContentRecord)
            ' The self-closing pattern must run first, because the second pattern's [^>]* would
            ' accept " /" and then consume up to the next </p>, taking a following paragraph with
            ' it. Singleline lets the lazy .*? span lines but stop at the first </p>.
            Dim content As String = newRecord.CurrentContent

            ' Remove empty chapter markers (e.g., <p class='chapter' />)
            content = Regex.Replace(content, "<p\s+class=['""]chapter['""][^>]*/>\s*", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)

            ' Remove content chapter markers (e.g., <p class='chapter'>...</p>)
            content = Regex.Replace(content, "<p\s+class=['""]chapter['""][^>]*>.*?</p>\s*", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)

            newRecord.LoadedContent = content
            newRecord.CurrentContent = content
            Return newRecord
        End Function

        ''' <summary>
        ''' A placeholder whose ExportType equals the requested one gets its code back; any other
        ''' becomes "", so code meant for other formats vanishes.
        ''' </summary>
        Public Function RestoreInlineCode(ExportType As LibYW7.eGenerateType, Content As String) As String
            Dim result As String = Content
            For Each inline As clsInlineCode In InlineCode
                If inline.ExportType = ExportType Then
                    result = result.Replace(inline.Placeholder, inline.Code)
                Else
                    result = result.Replace(inline.Placeholder, "")
                End If
            Next
            Return result
        End Function

        Public Function ExtractInlineCode(Content As String) As String

            ' Clearing restarts placeholder numbering at 1 on each call, and text without "<"
            ' skips every scan and leaves InlineCode empty.
            InlineCode.Clear()
            If Content.Contains("<") Then
                ' Handle <rtf>...</rtf> - Raw RTF code embedded for RTF export,
                ' ignored for other exports
                Content = ExtractInlineSections(Content, "<rtfimg", "/rtfimg>", LibYW7.eGenerateType.rtf)
                ' These run before the plain "<rtf" pass because "<rtf" is a prefix of both
                ' openers and would otherwise start a match at them.
                Content = ExtractInlineSections(Content, "<rtfurl", "/rtfurl>", LibYW7.eGenerateType.rtf)
                Content = ExtractInlineSections(Content, "<rtf", "/rtf>", LibYW7.eGenerateType.rtf)

                ' Handle <htm> - HTML code embedded for HTML export (should be processed by the HTML export)
                Content = ExtractInlineSections(Content, "<htm", "/htm>", LibYW7.eGenerateType.html)

                ' Handle <tex> - LaTeX code embedded for LaTeX export (should be processed by LaTeX export)
                Content = ExtractInlineSections(Content, "<tex", "/tex>", LibYW7.eGenerateType.latex)
            End If

            Return Content
        End Function

        Private Function ExtractInlineSections(Content As String, OpenMarker As String, CloseMarker As String, ExportType As LibYW7.eGenerateType) As String
            Dim startIndex As Integer = Content.IndexOf(OpenMarker, StringComparison.OrdinalIgnoreCase)
            ' An opener with no closer after it ends the scan, leaving that opener and any later
            ' ones in the text.
            While startIndex >= 0
                Dim endIndex As Integer = Content.IndexOf(CloseMarker, startIndex + OpenMarker.Length, StringComparison.OrdinalIgnoreCase)
                If endIndex < 0 Then Exit While ' End marker not found

                ' Code lies between the markers, e.g. "a<tex X/tex>b": start 1, opener length 4,
                ' closer at 7, so codeLength 2 gives " X", and lengthToRemove (7+5)-1 = 11 covers
                ' "<tex X/tex>".
                Dim codeLength As Integer = endIndex - (startIndex + OpenMarker.Length)
                Dim code As String = Content.Substring(startIndex + OpenMarker.Length, codeLength)

                ' Create a placeholder
                Dim placeholderKey As String = MakePlaceHolder(InlineCode.Count + 1)

                ' Store the code in the list with the ExportType
                InlineCode.Add(New clsInlineCode(placeholderKey, code, ExportType))

                ' Replace the section in the Content with the placeholder
                Dim lengthToRemove As Integer = (endIndex + CloseMarker.Length) - startIndex
                ' Numbering by InlineCode.Count + 1 keeps keys distinct across all marker kinds,
                ' and the next search starts after the placeholder so it is not rescanned.
                Content = Content.Remove(startIndex, lengthToRemove).Insert(startIndex, placeholderKey)

                ' Find the next occurrence
                startIndex = Content.IndexOf(OpenMarker, startIndex + placeholderKey.Length,
                                             StringComparison.OrdinalIgnoreCase)

            End While

            Return Content
        End Function

        ''' <summary>
        ''' RawContent and RawType always come from the scene's markup; the loaded and current
        ''' stages both start from InitialContent, typed as Markup.
        ''' </summary>
        Public Sub New(Projectrecord As clsProjectRecord, Scene As LibYW7.clsScene, InitialContent As String)

            SourceProjectRecord = Projectrecord
            SourceScene = Scene

            RawContent = Scene.Markup
            RawType = LibYW7.eGenerateType.Markup

            LoadedContent = InitialContent
            LoadedType = RawType

            CurrentContent = LoadedContent
            CurrentType = LoadedType

        End Sub

        Public Sub New(Projectrecord As clsProjectRecord, Scene As LibYW7.clsScene)
            Me.New(Projectrecord, Scene, Scene.Markup)


        End Sub


    End Class
End Namespace
