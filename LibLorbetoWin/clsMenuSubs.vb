''' <summary>
''' Enables or disables the entries beneath one drop-down menu item or context menu in a single
''' call, with an overload pair for each menu type. Entries that are not ToolStripMenuItem, such as
''' separators, are left alone, and the parent menu itself keeps its state. After each pass the
''' message queue is pumped so the change shows before the caller goes on with further work.
''' </summary>
Public Class clsMenuSubs

    Public Sub New()

    End Sub

    Public Sub DisableDropdownItems(ByRef Menu As ToolStripMenuItem)
        Try
            ' Only direct children are touched; sub-menus nested further down keep their own
            ' Enabled state.
            For Each mnu In Menu.DropDownItems
                ' The inner Try skips one failing entry silently while the loop carries on with
                ' the rest.
                Try
                    If TypeOf (mnu) Is ToolStripMenuItem Then DirectCast(mnu, ToolStripMenuItem).Enabled = False
                Catch ex As Exception
                End Try
            Next
            ' DoEvents repaints the menu now; without it a busy caller would keep the old look
            ' until it returned to the message loop.
            Application.DoEvents()
        Catch ex As Exception
            Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub

    Public Sub EnableDropdownItems(Menu As ToolStripMenuItem)
        Try
            For Each mnu In Menu.DropDownItems
                Try
                    If TypeOf (mnu) Is ToolStripMenuItem Then DirectCast(mnu, ToolStripMenuItem).Enabled = True
                Catch ex As Exception
                End Try
            Next
            Application.DoEvents()
        Catch ex As Exception
            Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub


    Public Sub DisableDropdownItems(ByRef Menu As ContextMenuStrip)
        Try
            For Each mnu In Menu.Items
                Try
                    If TypeOf (mnu) Is ToolStripMenuItem Then DirectCast(mnu, ToolStripMenuItem).Enabled = False
                Catch ex As Exception
                End Try
            Next
            Application.DoEvents()
        Catch ex As Exception
            Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub

    Public Sub EnableDropdownItems(ByRef Menu As ContextMenuStrip)
        Try
            For Each mnu In Menu.Items
                Try
                    If TypeOf (mnu) Is ToolStripMenuItem Then DirectCast(mnu, ToolStripMenuItem).Enabled = True
                Catch ex As Exception
                End Try
            Next
            Application.DoEvents()
        Catch ex As Exception
            Globals.modGlobals.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub

End Class
