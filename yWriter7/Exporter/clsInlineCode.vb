' Bundles a placeholder string, a code string and an export type into an object whose fields are
' set once in its constructor.
Namespace Exporter
Public Class clsInlineCode
    Public ReadOnly Placeholder As String
    Public ReadOnly Code As String
    Public ReadOnly ExportType As LibYW7.eGenerateType

    Public Sub New(Placeholder As String, Code As String, ExportType As LibYW7.eGenerateType)
        Me.Placeholder = Placeholder
        Me.Code = Code
        Me.ExportType = ExportType
    End Sub
End Class
End Namespace
