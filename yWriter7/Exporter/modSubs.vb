' Logs that an output file was skipped because there were no records.
Imports LibLorbetoWin.Globals

Namespace Exporter

    Module modSubs

        Public Sub LogNoRecords(Filename As String)
            cLog.Add(Filename & " was not written as there are no records to export.")
        End Sub

    End Module

End Namespace
