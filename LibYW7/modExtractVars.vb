Imports LibLorbeto

Public Module modExtractVars

    ''' <summary>
    ''' Global variables are added first. A project variable with the same name then replaces the
    ''' global one.
    ''' </summary>
    Public Function ExtractVars(ByVal P As clsProject) As clsCollection(Of clsVar)
        '---------------------------------------------------------
        'Note that scene properties are also viewed as variables
        'This is also a good way to create a local variable list for a project.
        'So if a global variable has not ben overwritten by a project variable 
        'it initiallly exists in the global list only.
        '---------------------------------------------------------
        Dim cVars As New clsCollection(Of clsVar)
        Dim cVar As clsVar

        For x As Int32 = cVarsGlobal.FirstIndex To cVarsGlobal.LastIndex
            cVar = cVarsGlobal.ByIndex(x)
            Try
                ' A failing add is skipped so that one bad entry does not stop the list.
                cVars.Add(cVar, cVar.Name)
            Catch ex As Exception 'Do nothing
            End Try
        Next
        For x As Int32 = P.cVars.FirstIndex To P.cVars.LastIndex
            cVar = P.cVars.ByIndex(x)
            ' The global entry is removed first so the project value takes its key.
            If cVars.Contains(cVar.Name) Then cVars.Remove(cVar.Name)
            Try
                cVars.Add(cVar, cVar.Name)
            Catch ex As Exception 'Do nothing
            End Try
        Next
        Return cVars
    End Function
End Module
