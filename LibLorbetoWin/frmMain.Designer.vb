<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        MenuStrip1 = New MenuStrip()
        FileToolStripMenuItem = New ToolStripMenuItem()
        AddSiteToolStripMenuItem = New ToolStripMenuItem()
        EditSelectedToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator2 = New ToolStripSeparator()
        DeleteSelectedToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator1 = New ToolStripSeparator()
        QuitToolStripMenuItem = New ToolStripMenuItem()
        ToolsToolStripMenuItem = New ToolStripMenuItem()
        tsmViewLog = New ToolStripMenuItem()
        tsmOpenDataFolder = New ToolStripMenuItem()
        HelpToolStripMenuItem = New ToolStripMenuItem()
        StatusStrip1 = New StatusStrip()
        TimerUpdate = New Timer(components)
        ListView1 = New ListView()
        colSite = New ColumnHeader()
        colAddress = New ColumnHeader()
        colLogin = New ColumnHeader()
        colDest = New ColumnHeader()
        ColumnHeader1 = New ColumnHeader()
        MenuStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' MenuStrip1
        ' 
        MenuStrip1.Items.AddRange(New ToolStripItem() {FileToolStripMenuItem, ToolsToolStripMenuItem, HelpToolStripMenuItem})
        MenuStrip1.Location = New Point(0, 0)
        MenuStrip1.Name = "MenuStrip1"
        MenuStrip1.Padding = New Padding(5, 3, 0, 3)
        MenuStrip1.Size = New Size(661, 31)
        MenuStrip1.TabIndex = 3
        MenuStrip1.Text = "MenuStrip1"
        ' 
        ' FileToolStripMenuItem
        ' 
        FileToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {AddSiteToolStripMenuItem, EditSelectedToolStripMenuItem, ToolStripSeparator2, DeleteSelectedToolStripMenuItem, ToolStripSeparator1, QuitToolStripMenuItem})
        FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        FileToolStripMenuItem.Size = New Size(46, 25)
        FileToolStripMenuItem.Text = "File"
        ' 
        ' AddSiteToolStripMenuItem
        ' 
        AddSiteToolStripMenuItem.Name = "AddSiteToolStripMenuItem"
        AddSiteToolStripMenuItem.Size = New Size(186, 26)
        AddSiteToolStripMenuItem.Text = "Add Site"
        ' 
        ' EditSelectedToolStripMenuItem
        ' 
        EditSelectedToolStripMenuItem.Name = "EditSelectedToolStripMenuItem"
        EditSelectedToolStripMenuItem.Size = New Size(186, 26)
        EditSelectedToolStripMenuItem.Text = "Edit Selected"
        ' 
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(183, 6)
        ' 
        ' DeleteSelectedToolStripMenuItem
        ' 
        DeleteSelectedToolStripMenuItem.Name = "DeleteSelectedToolStripMenuItem"
        DeleteSelectedToolStripMenuItem.Size = New Size(186, 26)
        DeleteSelectedToolStripMenuItem.Text = "Delete Selected"
        ' 
        ' ToolStripSeparator1
        ' 
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New Size(183, 6)
        ' 
        ' QuitToolStripMenuItem
        ' 
        QuitToolStripMenuItem.Name = "QuitToolStripMenuItem"
        QuitToolStripMenuItem.Size = New Size(186, 26)
        QuitToolStripMenuItem.Text = "Close"
        ' 
        ' ToolsToolStripMenuItem
        ' 
        ToolsToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {tsmViewLog, tsmOpenDataFolder})
        ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        ToolsToolStripMenuItem.Size = New Size(57, 25)
        ToolsToolStripMenuItem.Text = "Tools"
        ' 
        ' tsmViewLog
        ' 
        tsmViewLog.Name = "tsmViewLog"
        tsmViewLog.Size = New Size(197, 26)
        tsmViewLog.Text = "View Log"
        ' 
        ' tsmOpenDataFolder
        ' 
        tsmOpenDataFolder.Name = "tsmOpenDataFolder"
        tsmOpenDataFolder.Size = New Size(197, 26)
        tsmOpenDataFolder.Text = "Open data folder"
        ' 
        ' HelpToolStripMenuItem
        ' 
        HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        HelpToolStripMenuItem.Size = New Size(54, 25)
        HelpToolStripMenuItem.Text = "Help"
        ' 
        ' StatusStrip1
        ' 
        StatusStrip1.Location = New Point(0, 319)
        StatusStrip1.Name = "StatusStrip1"
        StatusStrip1.Padding = New Padding(1, 0, 12, 0)
        StatusStrip1.Size = New Size(661, 22)
        StatusStrip1.TabIndex = 4
        StatusStrip1.Text = "StatusStrip1"
        ' 
        ' TimerUpdate
        ' 
        TimerUpdate.Interval = 5000
        ' 
        ' ListView1
        ' 
        ListView1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        ListView1.Columns.AddRange(New ColumnHeader() {colSite, colAddress, colLogin, colDest, ColumnHeader1})
        ListView1.FullRowSelect = True
        ListView1.HideSelection = False
        ListView1.Location = New Point(9, 43)
        ListView1.Margin = New Padding(2, 3, 2, 3)
        ListView1.Name = "ListView1"
        ListView1.Size = New Size(642, 265)
        ListView1.TabIndex = 9
        ListView1.UseCompatibleStateImageBehavior = False
        ListView1.View = View.Details
        ' 
        ' colSite
        ' 
        colSite.Text = "Site"
        colSite.Width = 109
        ' 
        ' colAddress
        ' 
        colAddress.Text = "Address"
        colAddress.Width = 121
        ' 
        ' colLogin
        ' 
        colLogin.Text = "Username"
        colLogin.Width = 103
        ' 
        ' colDest
        ' 
        colDest.Text = "Default Destination Folder"
        colDest.Width = 189
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = "SSL"
        ' 
        ' frmMain
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        ClientSize = New Size(661, 341)
        Controls.Add(ListView1)
        Controls.Add(StatusStrip1)
        Controls.Add(MenuStrip1)
        DoubleBuffered = True
        Font = New Font("Segoe UI", 10F)
        MainMenuStrip = MenuStrip1
        Margin = New Padding(2, 3, 2, 3)
        Name = "frmMain"
        Text = "Uploader (c) Lorbeto Software"
        MenuStrip1.ResumeLayout(False)
        MenuStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents QuitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TimerUpdate As Windows.Forms.Timer
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents colSite As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAddress As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLogin As System.Windows.Forms.ColumnHeader
    Friend WithEvents AddSiteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents colDest As ColumnHeader
    Friend WithEvents EditSelectedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents DeleteSelectedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsmViewLog As ToolStripMenuItem
    Friend WithEvents tsmOpenDataFolder As ToolStripMenuItem
    Friend WithEvents ColumnHeader1 As ColumnHeader
End Class
