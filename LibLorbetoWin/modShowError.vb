Imports System.Reflection
Imports LibLorbetoWin.Globals

''' <summary>
''' One call for a caught exception: it goes to the log, then to the error window.
''' </summary>
Public Module modShowError
    Public Sub LogAndShow(ex As Exception, Method As MethodBase)
        modGlobals.cLog.AddAction(ex, Method)
        modGlobals.cShowErr.ShowErr(ex, Method)
    End Sub
End Module
