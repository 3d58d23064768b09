Imports LibLorbeto

''' <summary>
''' Parses scenes of one project with its variables, which are read once when it is made.
''' </summary>
Public Class clsParseScene
    Private cProject As clsProject
    Private colVars As clsCollection(Of clsVar)

    Public Sub New(ProjectClass As clsProject)
        cProject = ProjectClass
        colVars = ExtractVars(cProject)
    End Sub

    Public Function MarkupWithParsedVars(Scene As clsScene, colActiveTags As clsCollection(Of String), FinalExportType As eFinalExportType, SceneSep As String) As String
        Return modParseMarkupVars.MarkupWithParsedVars(cProject, Scene, colActiveTags, FinalExportType, SceneSep, colVars)
    End Function
End Class
