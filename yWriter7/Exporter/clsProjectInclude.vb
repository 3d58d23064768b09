' Groups a project file name with its exporter, an optionally loaded project record, lists of
' scene and chapter IDs, a preset name and a parent condition. HasScenes, HasChapters and
' HasPreset report whether the lists or the name hold anything.
Imports LibYW7

Namespace Exporter

Public Class clsProjectInclude

    Public Exporter As clsExporter
    Public ReadOnly ProjectFilename As String
    Public Property LoadedProject As clsProjectRecord
    Public ReadOnly SceneIDs As New List(Of Integer)
    Public ReadOnly ChapterIDs As New List(Of Integer)
    Public PresetName As String

    Private _Key As String
    Public ReadOnly Property Key As String
        Get
            Return _Key
        End Get
    End Property

    Public Property ParentExportWhen As clsExportWhen

    Public Sub New(cExporter As clsExporter, Filename As String)
        Exporter = cExporter
        ProjectFilename = Filename
        ' The 'N' format writes the GUID as 32 hex digits without hyphens, giving each instance
        ' its own key.
        _Key = "PROJECTINCLUDE" & System.Guid.NewGuid().ToString("N")
    End Sub

    Public ReadOnly Property HasScenes As Boolean
        Get
            Return SceneIDs.Count > 0
        End Get
    End Property

    Public ReadOnly Property HasChapters As Boolean
        Get
            Return ChapterIDs.Count > 0
        End Get
    End Property

    Public ReadOnly Property HasPreset As Boolean
        Get
            ' In VB an unset PresetName compares equal to "", so it also gives False.
            Return PresetName <> ""
        End Get
    End Property

End Class
End Namespace
