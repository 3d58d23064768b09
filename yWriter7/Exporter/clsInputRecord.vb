Imports LibYW7

Namespace Exporter
''' <summary>
''' Accumulates output from each file
''' </summary>
Public Class clsInputRecord
    'Holds each section of a chapter allowing us to alter the structure before output
    ''' <summary>
    ''' Project details used to build the chapter/Section defn.
    ''' </summary>
    Public SourceProjectRecord As clsProjectRecord
    ''' <summary>
    ''' Reference to original chapter object.
    ''' </summary>
    Public SourceChapter As clsChapter
    ''' <summary>
    ''' Created empty with every record, so it is never Nothing unless it is reassigned.
    ''' </summary>
    Public Content As New List(Of clsInputContent)

    Public Sub New(PR As clsProjectRecord, C As clsChapter)
        SourceProjectRecord = PR
        SourceChapter = C
    End Sub
End Class
End Namespace
