' ReloadGlobalVars rebuilds cVarsGlobal from the XML in GLOBALS_FILE, using a new clsVar's
' ObjectName as the element name, and rethrows any error.
Imports LibLorbeto.Compat
Imports LibLorbeto.Globals

Public Module modSubs
    

    Public Sub ReloadGlobalVars()
        Try
            
            Dim LoadXML As String = ""
            Dim cV As New clsVar
            
            LoadXML = cFile.ReadUnicodeForcedF(GLOBALS_FILE)
            cVarsGlobal.CreateFromXML(LoadXML, cV.ObjectName)
            
        Catch ex As Exception
            
            Throw
            
        End Try
    End Sub
    


End Module
