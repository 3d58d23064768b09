Option Explicit On
Option Strict On

''' <summary>
''' For each picked tag, writes a bold heading row followed by one row per item that passes
''' that tag's filter. An item can appear under several tags.
''' </summary>
Public Class clsPrintItemPerTag
    Inherits clsPrintCharPerTag

    Public Sub New(ProjectClass As clsProject)
        MyBase.New(ProjectClass)
        ReportName = "Items per tag"
    End Sub

    Protected Overrides Function Records() As IEnumerable
        Return cProject.Items
    End Function
End Class
