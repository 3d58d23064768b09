' Records a decision to stop warning about one chapter of one imported project. Both
' IgnoreInFuture overloads build the same key with MakeSettingTitle and store True under it in
' cSettings, so a later check can read that key back.
Imports LibLorbeto
Imports LibLorbeto.Globals

Namespace NorriDex
Public Module modExportWarnings

    Public ReadOnly MissingNarrativeChapterErrors As New List(Of MissingNarrativeChapterInfo)

    Public Structure MissingNarrativeChapterInfo
        Public ProjectFile As String
        Public ChID As Integer
    End Structure


    Public Sub IgnoreInFuture(M As MissingNarrativeChapterInfo)
        Dim strSetting As String = MakeSettingTitle(M.ProjectFile, M.ChID)

        cSettings.sSet(strSetting, True)
    End Sub

    Public Sub IgnoreInFuture(ImportedProjectFile As String, ChIDToIgnore As Integer)
        Dim strSetting As String = MakeSettingTitle(ImportedProjectFile, ChIDToIgnore)

        cSettings.sSet(strSetting, True)
    End Sub

    Public Function MakeSettingTitle(ImportedProjectFile As String, ChIDToIgnore As Integer) As String
        Return cFile.FileOnly(ImportedProjectFile) & "_ignore_" & ChIDToIgnore
    End Function

End Module
End Namespace
