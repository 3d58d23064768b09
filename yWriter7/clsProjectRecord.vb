' Holds one source project, its file path, the variables extracted at construction and the
' requested export type. Output folders are derived relative to the project file's directory.
Imports System.IO
Imports LibYW7
Imports LibLorbeto

Public Class clsProjectRecord
    Public Vars As clsCollection(Of clsVar)
    Public SourceProjectPath As String
    Public Project As clsProject
    Public RequestedExportType As eGenerateType

    ''' <summary>
    ''' If Project.ExportFolder is an absolute path, Path.Combine returns it unchanged.
    ''' </summary>
    Public ReadOnly Property ProjectExportFolder As String
        Get
            Return Path.Combine(Path.GetDirectoryName(SourceProjectPath), Project.ExportFolder)
        End Get
    End Property

    Public ReadOnly Property ProjectLatexFolder As String
        Get
            Return Path.Combine(Path.GetDirectoryName(SourceProjectPath), Project.LatexFolder)
        End Get
    End Property

    Public ReadOnly Property BookTitle As String
        Get
            Return Project.Title
        End Get
    End Property

    Public ReadOnly Property AuthorName As String
        Get
            Return Project.AuthorName
        End Get
    End Property

    ''' <summary>
    ''' Returns "" when the project suppresses the author and title. Otherwise it returns an \author
    ''' line and a \title line, with the values inserted unescaped. Export places this in the
    ''' preamble.
    ''' </summary>
    Public Function LatexAuthorAndBookDetails() As String
        Dim output As String = ""
        If Not Project.LatexSuppressAuthorAndTitle Then
            output += "\author{" & Project.AuthorName & "}" + vbNewLine
            output += "\title{" & Project.Title & "}"
        End If
        Return output
    End Function

    Public Sub New(SourceProject As clsProject, Filename As String)
        Project = SourceProject
        Vars = modExtractVars.ExtractVars(Project)
        SourceProjectPath = Filename
    End Sub

End Class
