''' <summary>
''' How an ebook export runs: to one file per chapter, body text only, through a named preset, and
''' whether the export form is shown first.
''' </summary>
Public Class clsEbookExportSettings
    Public ToSingleFiles As Boolean = False
    Public BodyOnly As Boolean = False
    Public UsePreset As Boolean = False
    Public PresetName As String = ""
    Public DoNotShowForm As Boolean = False
End Class
