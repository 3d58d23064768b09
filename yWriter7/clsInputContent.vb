' Wraps a single content source for an output record: either a content record or a project
' include. Each constructor sets only one of them, which IsContent and IsProjectInclude report.
' AppendToPrevious comes from the record's effective setting or, for includes, from the parent.
Imports yWriter7.Exporter

Public Class clsInputContent
    'This class holds the source of content
    'for the current OutputRecord.

    Public ReadOnly Content As clsContentRecord
    Public ReadOnly ProjectInclude As clsProjectInclude

    Public ReadOnly AppendToPrevious As Boolean

    Public Sub New(cContent As clsContentRecord)
        Content = cContent
        AppendToPrevious = cContent.EffectiveAppendToPrevious
    End Sub

    Public Sub New(PI As clsProjectInclude, ParentAppendToPrevious As Boolean)
        ProjectInclude = PI
        AppendToPrevious = ParentAppendToPrevious
    End Sub

    Public ReadOnly Property IsContent As Boolean
        Get
            Return Not Content Is Nothing
        End Get
    End Property

    Public ReadOnly Property IsProjectInclude As Boolean
        Get
            Return Not ProjectInclude Is Nothing
        End Get
    End Property

End Class
