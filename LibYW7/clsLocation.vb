' Represents one location record and reads or writes it as the base record's data wrapped in
' <LOCATION> tags; a collection sets AddedToProject once the location is registered.
Imports LibLorbeto.XMLClasses
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals
Imports System.Text


Public Class clsLocation
    Inherits clsBase


#Region "Declarations"

    Public Const OpenTag As String = "<LOCATION>"
    Public Const CloseTag As String = "</LOCATION>"
    Public AddedToProject As Boolean

    ''' <summary>
    ''' Held only in memory: DataAsXML writes the base data alone, so this count is not part of the
    ''' saved XML.
    ''' </summary>
    Private mvarSceneCount As Integer
    Public Const ObjectName As String = "Location"

#End Region


#Region "Properties"


    Public Property SceneCount() As Integer
        Get
            Return mvarSceneCount
        End Get
        Set(value As Integer)
            mvarSceneCount = value
        End Set
    End Property


#End Region


#Region "Methods"


    Public Shadows Sub Clear()
        BaseClear()
    End Sub


    ''' <summary>
    ''' If building the XML throws, the exception is logged and an empty string is returned.
    ''' </summary>
    Public Function DataAsXML() As String
        DataAsXML = ""
        Try
            Dim sb As New StringBuilder
            sb.AppendLine(vbTab & OpenTag)
            sb.Append(BaseDataAsXML)
            sb.AppendLine(vbTab & CloseTag)
            Return sb.ToString
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function


    Public Overloads Function CreateFromXML(XMLData As String) As Boolean
        CreateFromXML = False
        Try
            ' Clearing first keeps values from a previous load out of the new record.
            Clear()
            Return BaseCreateFromXML(XMLData)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function


#End Region


End Class
