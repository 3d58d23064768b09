' Persists Windows Forms layout through a shared settings store: form size, position and maximized
' state, and ListView or SJList column widths and order, each under a caller-chosen key prefix.
' Store and Read calls for the same control must use the same prefix, because keys are built by
' concatenation, such as Prefix & "WindowWidth" or Prefix & index & "_W". The class also resolves
' settings file paths through a folder search helper. Every layout method catches and logs
' exceptions, so a failure part way through leaves the control partly updated rather than
' throwing.
Option Explicit On
Option Strict On
Option Infer Off
Imports LibLorbetoWin.Globals.modGlobals

Public Class clsSettingsWin
    ''' <summary>
    ''' Every read, write and delete in this class goes through this store, which is set once in the
    ''' constructor.
    ''' </summary>
    Private LocalSettings As LibLorbeto.clsSettings

    Public Sub New(ByRef SettingsClass As LibLorbeto.clsSettings)
        LocalSettings = SettingsClass
    End Sub

    Public Function IsSettingPresent(ByVal SettingTitle As String) As Boolean
        Return LocalSettings.isSettingPresent(SettingTitle)
    End Function


    ''' <summary>
    ''' Returns the full path of settings.ini inside whatever folder the search helper finds for
    ''' that name.
    ''' </summary>
    Public Function AutoSettingsFile() As String
        Dim fs As clsFindSettingsFolder = New clsFindSettingsFolder()
        Return IO.Path.Combine(fs.FindSettingsFolder("settings.ini", False), "settings.ini")
    End Function


    Public Function AutoSettingsFile(SuggestedFilename As String) As String
        Dim fs As clsFindSettingsFolder = New clsFindSettingsFolder()
        Return IO.Path.Combine(fs.FindSettingsFolder(SuggestedFilename, False), SuggestedFilename)
    End Function


    ''' <summary>
    ''' Returns only the folder, without appending the file name.
    ''' </summary>
    Public Function AutoSettingsFolder(ContainsThisFilename As String) As String
        Dim fs As clsFindSettingsFolder = New clsFindSettingsFolder()
        Return fs.FindSettingsFolder(ContainsThisFilename, False)
    End Function

    ''' <summary>
    ''' Removes the five keys that StoreWindowSettings can write for this prefix, so later reads
    ''' find no stored layout for it.
    ''' </summary>
    Public Sub ClearWindowSettings(ByVal Prefix As String)
        LocalSettings.DeleteSettingByName(Prefix & "WindowMaxed")
        LocalSettings.DeleteSettingByName(Prefix & "WindowWidth")
        LocalSettings.DeleteSettingByName(Prefix & "WindowHeight")
        LocalSettings.DeleteSettingByName(Prefix & "WindowLeft")
        LocalSettings.DeleteSettingByName(Prefix & "WindowTop")
    End Sub

    Public Sub StoreWindowSettings(ByVal Prefix As String, Form1 As Form)
        'This stores the details of the size and position of the form. Uses the specified prefix (standard prefix would be Frm_ )
        'Always do this before close because it stores minimized, maximized or normal size as well.
        Try
            ' A minimized form writes nothing, which keeps the last stored layout. A maximized
            ' form writes only the flag, so its last restored size and position survive for the
            ' next unmaximized session.
            If Form1.WindowState <> FormWindowState.Minimized Then
                If Form1.WindowState = FormWindowState.Maximized Then
                    LocalSettings.sSet(Prefix & "WindowMaxed", True)
                Else
                    LocalSettings.sSet(Prefix & "WindowMaxed", False)
                    LocalSettings.sSet(Prefix & "WindowWidth", Form1.Width)
                    LocalSettings.sSet(Prefix & "WindowHeight", Form1.Height)
                    LocalSettings.sSet(Prefix & "WindowLeft", Form1.Left)
                    LocalSettings.sSet(Prefix & "WindowTop", Form1.Top)
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub ReadWindowSettings(ByVal Prefix As String, Form1 As Form, Optional Centered As Boolean = True)
        Try

            ' Size is applied first because the centering below uses the new Width and Height. The
            ' form's current size is passed as the default for missing keys.
            Form1.Size = New Size(CInt(LocalSettings.sGet(Prefix & "WindowWidth", Form1.Width)), CInt(LocalSettings.sGet(Prefix & "WindowHeight", Form1.Height)))

            If Centered = True Then
                ' For example, a working area 1920 wide and a form 800 wide give Left = (1920 -
                ' 800) / 2 = 560. Stored Left and Top are ignored in this branch.
                Form1.Left = CInt((Screen.PrimaryScreen.WorkingArea.Width - Form1.Width) / 2)
                Form1.Top = CInt((Screen.PrimaryScreen.WorkingArea.Height - Form1.Height) / 2)
            Else
                Form1.Top = CInt(LocalSettings.sGet(Prefix & "WindowTop", Form1.Top))
                Form1.Left = CInt(LocalSettings.sGet(Prefix & "WindowLeft", Form1.Left))
                ' Called only after both stored coordinates are set, so it sees the final
                ' position.
                cFormSubs.EnsureVisible(Form1)
            End If

            If LocalSettings.sGet(Prefix & "WindowMaxed", False) = True Then
                Form1.WindowState = FormWindowState.Maximized
            Else
                ' Without the stored flag, a form that fills nearly the whole working area is
                ' still maximized. With a 1920x1040 area, that needs Width above 1824 and Height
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

    ''' <summary>
    ''' Keys are Prefix &amp; column index &amp; suffix. For example, prefix "Lst_" and column 2
    ''' give "Lst_2_W" for width and "Lst_2_DI" for display position. The index is the column's
    ''' place in Columns, not its on-screen order.
    ''' </summary>
    Public Sub StoreColumnSettings(ByVal Prefix As String, List1 As ListView)
        Try
            Dim X As Integer
            Dim ColHead As ColumnHeader
            For X = 0 To List1.Columns.Count - 1
                LocalSettings.sSet(Prefix & CStr(X) & "_W", List1.Columns(X).Width)
            Next X
            For X = 0 To List1.Columns.Count - 1
                ColHead = List1.Columns(X)
                LocalSettings.sSet(Prefix & CStr(X) & "_DI", ColHead.DisplayIndex) 'Save as number
            Next X
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub ReadColumnSettings(Prefix As String, List1 As ListView)
        'Obeys relative column positions too.
        Try
            Dim X As Integer
            Dim ColHead As ColumnHeader
            ' Widths are restored before display order, and each column's current value is the
            ' default when no key exists.
            For X = 0 To List1.Columns.Count - 1
                List1.Columns(X).Width = CInt(LocalSettings.sGet(Prefix & CStr(X) & "_W", List1.Columns(X).Width))
            Next X

            For X = 0 To List1.Columns.Count - 1
                ColHead = List1.Columns(X)
                ' Display indexes are assigned one column at a time, in collection order.
                List1.Columns(X).DisplayIndex = CInt(LocalSettings.sGet(Prefix & CStr(X) & "_DI", ColHead.DisplayIndex))

            Next X
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    Public Sub StoreColumnSettings(ByVal Prefix As String, List1 As LibLorbetoControls.CustomControls.SJList)
        Try
            Dim X As Integer

            ' With automatic widths on, stored widths are deleted rather than saved, so a later
            ' ReadColumnSettings leaves automatic sizing on.
            For X = 0 To List1.ColCount - 1
                If List1.AutoColumnWidths = True Then
                    'don't write - until the width is changed by the user - so avoid overwriting with zero or small values
                    LocalSettings.DeleteSettingByName(Prefix & CStr(X) & "_W")
                Else
                    LocalSettings.sSet(Prefix & CStr(X) & "_W", List1.ColWidth(X))
                End If

            Next X

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    Public Sub ReadColumnSettings(Prefix As String, List1 As LibLorbetoControls.CustomControls.SJList)
        Try
            Dim X As Integer
            Dim iWidth As Integer


            ' Only column 0's width key is checked. If it exists, automatic widths are turned off
            ' for the whole list.
            If LocalSettings.isSettingPresent(Prefix & "0_W") = True Then
                List1.AutoColumnWidths = False
            End If


            For X = 0 To List1.ColCount - 1


                iWidth = CInt(LocalSettings.sGet(Prefix & CStr(X) & "_W", List1.ColWidth(X)))

                ' Both branches set the width. With automatic widths off, the header cell's
                ' FixedWidth is also set to the same value.
                If List1.AutoColumnWidths Then
                    List1.ColWidth(X) = iWidth
                Else

                    List1.ColWidth(X) = iWidth
                    List1.Header.Cells.Item(X).FixedWidth = iWidth
                End If

            Next X


        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

End Class
