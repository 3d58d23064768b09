' Wraps a project note as an XML record: DataAsXML encloses the inherited base XML in tab-indented
' PROJECTNOTE tags, and CreateFromXML resets the object before the base class parses the data.
Imports System.Text
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals.modGlobals

Public Class clsNote
	Inherits LibLorbeto.XMLClasses.clsBase

	Public Const OpenTag As String = "<PROJECTNOTE>"
	Public Const CloseTag As String = "</PROJECTNOTE>"
	Public Const MyType As eRecord = eRecord.eNote

	Public AddedToProject As Boolean

	Public Const ObjectName As String = "Note"

	Public Sub Clear()
		BaseClear()
	End Sub

	Public Function DataAsXML() As String
		'Exports the object to XML
		Dim Builder As StringBuilder
		Dim Ret As String = ""
		Try
			Builder = New StringBuilder
			Builder.AppendLine(vbTab & OpenTag)
			Builder.Append(BaseDataAsXML)
			Builder.AppendLine(vbTab & CloseTag)
			Ret = Builder.ToString
		Catch ex As Exception
			cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
		End Try
		' If building fails, the error is logged and an empty string is returned.
		Return Ret
	End Function

	Public Function CreateFromXML(XMLData As String) As Boolean
		Dim Ret As Boolean = False
		Try
			Clear()
			Ret = BaseCreateFromXML(XMLData)
		Catch ex As Exception
			cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
		End Try
		' False when an exception is caught; otherwise whatever the base parser reported.
		Return Ret
	End Function

End Class
