Option Explicit On
Option Strict On

''' <summary>
''' For each picked tag, writes a bold heading row followed by one row per location that passes
''' that tag's filter. A location can appear under several tags.
''' </summary>
Public Class clsPrintLocPerTag
    Inherits clsPrintCharPerTag

    Public Sub New(ProjectClass As clsProject)
        MyBase.New(ProjectClass)
        ReportName = "Locations per tag"
    End Sub

    Protected Overrides Function Records() As IEnumerable
        Return cProject.Locations
    End Function
End Class
