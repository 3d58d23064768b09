' Turns an exception, a legacy ErrObject or a ready message into one line of text and shows it in
' a frmShowError window, together with the method and a help page. Every path ends in the string
' overload of ShowErr, which turns a missing or empty help page into index.htm. Failures while
' formatting or showing are logged through cLog.
Imports System.Reflection
Imports LibLorbetoWin.Globals.modGlobals

Public Class clsShowError
    Public Sub New()
    End Sub
    Public Sub ShowErrObj(ByVal oErr As ErrObject, ByVal Method As MethodBase, Optional ByVal HelpPage As String = "index.htm")
        ShowErr(oErr, "", Method, HelpPage)
    End Sub
    Public Sub ShowErrObj(ByVal oErr As ErrObject, ByVal ExtraDesc As String, ByVal Method As MethodBase)
        ShowErr(oErr, ExtraDesc, Method, "")
    End Sub
    ''' <summary>
    ''' An exception carries no number here, so the text always starts with Error 0. For example, a
    ''' message "Bad path" in method Load of Form1 reads "Error 0 - Bad path in Load of Form1".
    ''' </summary>
    Public Sub ShowErr(ByVal Ex1 As Exception, ByVal Method As MethodBase, Optional ByVal HelpPage As String = "")
        Try
            Dim ErrNumber As Long = 0
            Dim Desc As String = Ex1.Message
            Dim ErrorMsg As String = "Error " & ErrNumber & " - " & Desc & " in " & Method.Name & " of " & Method.DeclaringType.Name
            ShowErr(ErrorMsg, Method, HelpPage)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Public Sub ShowErr(ByVal oErr As ErrObject, ByVal ExtraDesc As String, ByVal Method As MethodBase, ByVal HelpPage As String)
        Try
            Dim ErrNumber As Long = oErr.Number
            Dim Desc As String = oErr.Description
            ' Method must not be Nothing and must have a declaring type; otherwise building the
            ' text fails and only a log entry is written.
            Dim ErrorMsg As String = "Error " & ErrNumber & " - " & Desc & " in " & Method.Name & " of " & Method.DeclaringType.Name
            ShowErr(ErrorMsg, Method, HelpPage)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Public Sub ShowErr(ByVal ErrorMessage As String, ByVal Method As MethodBase, ByVal HelpPage As String)
        Try
            If HelpPage Is Nothing Then HelpPage = ""
            If HelpPage = "" Then HelpPage = "index.htm"
            Dim ErrorForm As New frmShowError
            ErrorForm.ShowError(ErrorMessage, Method, HelpPage)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
End Class
