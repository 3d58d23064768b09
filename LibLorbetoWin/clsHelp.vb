Imports System.IO
Imports LibLorbetoWin.Globals.modGlobals

Public Class clsHelp

    Public Sub New()
    End Sub

    Public Sub ShowHelpFile(ByVal HelpFile As String)
        cFile.RunFile(HelpFile)
    End Sub

    ''' <summary>
    ''' Joins folder and name with Path.Combine, so a rooted HelpFile replaces HelpFolder entirely.
    ''' </summary>
    Public Sub ShowHelpFile(ByVal HelpFolder As String, ByVal HelpFile As String)
        cFile.RunFile(Path.Combine(HelpFolder, HelpFile))
    End Sub

    ''' <summary>
    ''' Builds App.Path\help\index.htm one segment at a time, then hands it to the single-argument
    ''' ShowHelpFile.
    ''' </summary>
    Public Overloads Sub ShowHelp()
        Dim HelpFile As String
        HelpFile = App.Path
        HelpFile = Path.Combine(HelpFile, "help")
        HelpFile = Path.Combine(HelpFile, "index.htm")
        ShowHelpFile(HelpFile)
    End Sub

    Public Overloads Sub ShowHelp(ByVal HelpFile As String)
        ' If we've passed a full path name then see if we can use it.
        If cFile.PathOnly(HelpFile).Length <= 2 Then
            ' When the directory part is two characters or fewer, the name is resolved under the
            ' help folder beneath App.Path instead.
            HelpFile = Path.Combine(App.Path, "help", HelpFile)
        End If
        ShowHelpFile(HelpFile)
    End Sub

    Public Overloads Sub ShowHelp(ByVal Handle As Integer)
        ' Always opens App.Path\help\index.htm.
        ShowHelp()
    End Sub

End Class
