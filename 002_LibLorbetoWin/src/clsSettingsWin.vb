' Wraps one settings object to save and restore a form's window size, position and maximized
' state, and a ListView's column widths and order, under keys built from a caller-supplied prefix.
' It also locates a settings file or folder through clsFindSettingsFolder. Each Read method uses
' the same key names as its matching Store method, so it only finds values written with the same
' prefix. A missing key falls back to the control's current value. Any exception in these methods
' is logged through cLog and is not raised to the caller.
Imports LibLorbetoWin.Globals

Public Class clsSettingsWin
    ''' <summary>
    ''' This is the same settings object handed to the constructor, which modGlobals passes as
    ''' cSettings, so values stored here are visible through that shared instance.
    ''' </summary>
    Dim LocalSettings As LibLorbeto.clsSettings
    Public Sub New(ByRef SettingsClass As LibLorbeto.clsSettings)
        LocalSettings = SettingsClass
    End Sub
    Public Function IsSettingPresent(SettingTitle As String) As Boolean
        Return LocalSettings.isSettingPresent(SettingTitle)
    End Function

    ''' <summary>
    ''' Returns the full path of settings.ini inside whatever folder FindSettingsFolder reports for
    ''' that name.
    ''' </summary>
    Public Function AutoSettingsFile() As String
        Dim cFSF As New clsFindSettingsFolder
        Dim Path As String = cFSF.FindSettingsFolder("settings.ini", False)
        Return IO.Path.Combine(Path, "settings.ini")
    End Function

    Public Function AutoSettingsFile(SuggestedFilename As String) As String
        Dim cFSF As New clsFindSettingsFolder
        Dim Path As String = cFSF.FindSettingsFolder(SuggestedFilename, False)
        Return IO.Path.Combine(Path, SuggestedFilename)
    End Function

    Public Function AutoSettingsFolder(ContainsThisFilename As String) As String
        Dim cFSF As New clsFindSettingsFolder
        Dim Path As String = cFSF.FindSettingsFolder(ContainsThisFilename, False)
        Return Path
    End Function

    Public Sub StoreWindowSettings(Prefix As String, Form1 As Form)
        Try
            ' A minimized form's bounds are not saved, so the values from the last save stay in
            ' place.
            If Form1.WindowState = FormWindowState.Minimized Then Exit Sub
            If Form1.WindowState = FormWindowState.Maximized Then
                ' Only the maximized flag is written here, so the last normal-size bounds survive
                ' for the next restore.
                LocalSettings.sSet(Prefix & "WindowMaxed", True)
            Else
                LocalSettings.sSet(Prefix & "WindowMaxed", False)
                LocalSettings.sSet(Prefix & "WindowWidth", Form1.Width)
                LocalSettings.sSet(Prefix & "WindowHeight", Form1.Height)
                LocalSettings.sSet(Prefix & "WindowLeft", Form1.Left)
                LocalSettings.sSet(Prefix & "WindowTop", Form1.Top)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub
    Public Sub ReadWindowSettings(Prefix As String, ByRef Form1 As Form, Optional Centered As Boolean = True)
        Try
            ' Size is restored before position because the centering branch computes Left and Top
            ' from Width and Height.
            Form1.Width = LocalSettings.sGet(Prefix & "WindowWidth", Form1.Width)
            Form1.Height = LocalSettings.sGet(Prefix & "WindowHeight", Form1.Height)

            If Centered Then
                ' This centers on the primary screen only, for example a 1920-wide working area
                ' and an 800-wide form give Left 560.
                Form1.Left = (Screen.PrimaryScreen.WorkingArea.Width - Form1.Width) / 2
                Form1.Top = (Screen.PrimaryScreen.WorkingArea.Height - Form1.Height) / 2
            Else
                Form1.Top = LocalSettings.sGet(Prefix & "WindowTop", Form1.Top)
                Form1.Left = LocalSettings.sGet(Prefix & "WindowLeft", Form1.Left)
                ' EnsureVisible runs only on the stored-position path.
                cFormSubs.EnsureVisible(Form1)
            End If

            If LocalSettings.sGet(Prefix & "WindowMaxed", False) Then
                Form1.WindowState = FormWindowState.Maximized
            Else
                ' An unflagged form larger than 95% of the working area in both directions is
                ' still maximized; for a 1920x1040 area, that means width above 1824 and height
                ' above 988.
                If Form1.Width > Screen.PrimaryScreen.WorkingArea.Width * 0.95 Then
                    If Form1.Height > Screen.PrimaryScreen.WorkingArea.Height * 0.95 Then
                        Form1.WindowState = FormWindowState.Maximized
                    End If
                End If
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub
    Public Sub StoreColumnSettings(Prefix As String, ByRef List1 As ListView)
        Try
            Dim count1 As Integer, cCol As ColumnHeader
            For count1 = 0 To List1.Columns.Count - 1
                ' Keys take the form Prefix, then the column index, then _W or _DI, so Prefix
                ' "Main" gives "Main0_W".
                LocalSettings.sSet(Prefix & count1 & "_W", List1.Columns(count1).Width)
            Next
            For count1 = 0 To List1.Columns.Count - 1
                cCol = List1.Columns(count1)
                LocalSettings.sSet(Prefix & count1 & "_DI", cCol.DisplayIndex)
            Next

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub
    Public Sub ReadColumnSettings(Prefix As String, ByRef List1 As ListView)
        Try

            Dim count1 As Integer, cCol As ColumnHeader
            For count1 = 0 To List1.Columns.Count - 1
                List1.Columns(count1).Width = LocalSettings.sGet(Prefix & count1 & "_W", List1.Columns(count1).Width)
            Next
            ' Display indices are applied in a second pass, after every width has been set.
            For count1 = 0 To List1.Columns.Count - 1
                cCol = List1.Columns(count1)
                List1.Columns(count1).DisplayIndex = LocalSettings.sGet(Prefix & count1 & "_DI", cCol.DisplayIndex)
            Next


        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

End Class
