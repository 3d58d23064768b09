Option Strict Off
Option Explicit On
Imports System.Configuration
Imports System.IO
Imports System.Reflection
Imports LibLorbeto.SJFile
Imports LibLorbetoWin.Globals.modGlobals

''' <summary>
''' General subs/functions for windows projects
''' </summary>
''' <remarks></remarks>
Public Module cSubs


    ''' <summary>
    ''' Set mouse to 'Busy' Equivalent of Cursor.WaitCursor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BusyMouse()
        Try
            ' Cursor.Current is not tied to a form and can revert once the message loop handles
            ' mouse movement, so long work should end with NormalMouse. Failures are only logged.
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' String separator (normally a backslash, not applicable to unix or linux)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SepChar() As String
        SepChar = modSubs.SEPCHAR
    End Function

    ''' <summary>
    ''' Set mouse to 'Busy'. Visual basic equivalent of Cursor.AppStarting
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BusyBGmouse()
        Try
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.AppStarting
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Public Sub BackgroundMouse()
        'Retain original method for compatibility
        Try
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.AppStarting
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Public Sub NormalMouse()
        Try
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' Is our .pdb file in our current directory, indicating it's a visual basic environment?
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function InIDE() As Boolean
        InIDE = False
        Try

            'Note that this is not compatible with earlier versions of our_app as inside_ide code is located here
            If My.Computer.FileSystem.FileExists(Path.Combine(App.App.Path, App.App.ExeRoot) & ".pdb") Then
                InIDE = True
            Else
                InIDE = False
            End If

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())

        End Try

    End Function

    ''' <summary>
    ''' System data used for debugging/bugtracking purposes
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SystemData() As String
        Dim sb As System.Text.StringBuilder

        Try
            ' Upgrade carries user settings over from a previous version, only while this version
            ' has no user settings file yet. A failure is logged, and the report is still built.
            If Not ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.PerUserRoamingAndLocal).HasFile Then
                My.Settings.Upgrade() 'Call settings update
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

        sb = New System.Text.StringBuilder

        Try
            ' "0,000" groups thousands and pads to four digits, e.g. 512 bytes shows as "0,512".
            ' One Try covers every line, so the first failure ends the list and its message is
            ' appended instead.
            sb.AppendLine(FormattedLine("Physical Memory: " & Format(My.Computer.Info.TotalPhysicalMemory, "0,000") & " Available: " & Format(My.Computer.Info.AvailablePhysicalMemory, "0,000")))
            sb.AppendLine(FormattedLine("Virtual Memory: " & Format(My.Computer.Info.TotalVirtualMemory, "0,000") & " Available: " & Format(My.Computer.Info.AvailableVirtualMemory, "0,000")))
            sb.AppendLine(FormattedLine("App: " & App.App.ExeName))
            sb.AppendLine(FormattedLine("App Version: " & App.App.Version()))
            sb.AppendLine(FormattedLine("Curdir: " & CurDir()))
            sb.AppendLine(FormattedLine("App.path: " & App.App.Path))
        Catch ex As Exception
            sb.AppendLine(FormattedLine(ex.Message))
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try

        Return sb.ToString

    End Function

    Private Function FormattedLine(LogMessage As String) As String
        Try
            ' Uses a 24-hour clock, e.g. "14:05:09, App: ...". If formatting fails, the message is
            ' returned without the time.
            FormattedLine = Format(Now, "HH:mm:ss") & ", " & LogMessage
        Catch ex As Exception
            FormattedLine = LogMessage
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Function

End Module
