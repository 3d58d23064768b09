Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        ctxCopyProjectItems.Size = New Size(181, 24)
        ctxCopyProjectItems.Tag = "Item"
        ctxCopyProjectItems.Text = "Copy"
        ctxPasteProjectItems.Name = "ctxPasteProjectItems"
        ctxPasteProjectItems.Size = New Size(181, 24)
        ctxPasteProjectItems.Tag = "Item"
        ctxPasteProjectItems.Text = "Paste to project"
        Splitter6.BackColor = SystemColors.Control
        Splitter6.Dock = DockStyle.Bottom
        Splitter6.Location = New Point(2, 365)
        Splitter6.Margin = New Padding(2, 1, 2, 1)
        Splitter6.MinimumSize = New Size(0, 8)
        Splitter6.Name = "Splitter6"
        Splitter6.Size = New Size(787, 8)
        Splitter6.TabIndex = 21
        Splitter6.TabStop = False
        txtItemDesc.AcceptsReturn = True
        txtItemDesc.BackColor = SystemColors.Control
        txtItemDesc.Cursor = Cursors.IBeam
        txtItemDesc.Dock = DockStyle.Bottom
        txtItemDesc.ForeColor = SystemColors.WindowText
        txtItemDesc.Location = New Point(2, 373)
        txtItemDesc.Margin = New Padding(2, 1, 2, 1)
        txtItemDesc.MaxLength = 0
        txtItemDesc.Multiline = True
        txtItemDesc.Name = "txtItemDesc"
        txtItemDesc.ReadOnly = True
        txtItemDesc.RightToLeft = RightToLeft.No
        txtItemDesc.ScrollBars = ScrollBars.Vertical
        txtItemDesc.Size = New Size(787, 136)
        txtItemDesc.TabIndex = 20
        Panel1.AutoSize = True
        Panel1.Dock = DockStyle.Top
        Panel1.Location = New Point(0, 26)
        Panel1.Margin = New Padding(2, 1, 2, 1)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(1129, 0)
        Panel1.TabIndex = 41
        SplitContainer1.Dock = DockStyle.Left
        SplitContainer1.Location = New Point(0, 26)
        SplitContainer1.Margin = New Padding(2, 1, 2, 1)
        SplitContainer1.Name = "SplitContainer1"
        SplitContainer1.Orientation = Orientation.Horizontal
        SplitContainer1.Panel1.Controls.Add(Panel3)
        SplitContainer1.Panel1.Padding = New Padding(2, 1, 2, 1)
        SplitContainer1.Panel2.Controls.Add(txtChapterDesc)
        SplitContainer1.Panel2.Padding = New Padding(2, 1, 2, 1)
        SplitContainer1.Size = New Size(253, 544)
        SplitContainer1.SplitterDistance = 368
        SplitContainer1.SplitterWidth = 5
        SplitContainer1.TabIndex = 0
        Panel3.Controls.Add(SJLChapters)
        Panel3.Dock = DockStyle.Fill
        Panel3.Location = New Point(2, 1)
        Panel3.Name = "Panel3"
        Panel3.Size = New Size(249, 366)
        Panel3.TabIndex = 2
        SJLChapters.AccessibleRole = AccessibleRole.List
        SJLChapters.AllowDrop = True
        SJLChapters.ContextMenuStrip = ctxChapters
        SJLChapters.Dock = DockStyle.Fill
        SJLChapters.FocusedItem = Nothing
        SJLChapters.FocusedRow = Nothing
        SJLChapters.FocusFrameColor = SystemColors.GrayText
        SJLChapters.HighlightBG = Color.FromArgb(CByte(225), CByte(225), CByte(225))
        SJLChapters.HighlightFG = Color.FromArgb(CByte(125), CByte(125), CByte(125))
        SJLChapters.IconResource = Nothing
        SJLChapters.Location = New Point(0, 0)
        SJLChapters.Margin = New Padding(0)
        SJLChapters.Name = "SJLChapters"
        SJLChapters.RowPadding = 3.0F
        SJLChapters.Size = New Size(249, 366)
        SJLChapters.TabIndex = 0
        Splitter1.BackColor = SystemColors.ButtonFace
        Splitter1.Location = New Point(253, 26)
        Splitter1.Margin = New Padding(2, 1, 2, 1)
        Splitter1.MinimumSize = New Size(5, 0)
        Splitter1.Name = "Splitter1"
        Splitter1.Size = New Size(8, 544)
        Splitter1.TabIndex = 48
        Splitter1.TabStop = False
        StatusStrip1.AutoSize = False
        StatusStrip1.BackColor = Color.Transparent
        StatusStrip1.ImageScalingSize = New Size(20, 20)
        StatusStrip1.Items.AddRange(New ToolStripItem() {tssVersion, tssWordcount, tssBackupButton, tssPrintProgress, tssStatus, tssProgress, tssUpdateCount, tsbEnableRefresh})
        StatusStrip1.Location = New Point(0, 570)
        StatusStrip1.Name = "StatusStrip1"
        StatusStrip1.Padding = New Padding(1, 0, 16, 0)
        StatusStrip1.Size = New Size(1129, 31)
        StatusStrip1.TabIndex = 49
        StatusStrip1.Text = "StatusStrip1"
        tssVersion.BorderSides = ToolStripStatusLabelBorderSides.Left
        tssVersion.Name = "tssVersion"
        tssVersion.Size = New Size(25, 26)
        tssVersion.Text = "   "
        tssVersion.TextAlign = ContentAlignment.MiddleLeft
        tssWordcount.BorderSides = ToolStripStatusLabelBorderSides.Left
        tssWordcount.Name = "tssWordcount"
        tssWordcount.Size = New Size(25, 26)
        tssWordcount.Text = "   "
        tssWordcount.TextAlign = ContentAlignment.MiddleLeft
        tssBackupButton.DisplayStyle = ToolStripItemDisplayStyle.Text
        tssBackupButton.Image = CType(resources.GetObject("tssBackupButton.Image"), Image)
        tssBackupButton.ImageTransparentColor = Color.Magenta
        tssBackupButton.Name = "tssBackupButton"
        tssBackupButton.Size = New Size(166, 29)
        tssBackupButton.Text = "Click to back up now!"
        tssBackupButton.ToolTipText = "This button appears when you haven't done a full backup for several days"
        tssBackupButton.Visible = False
        tssPrintProgress.BorderSides = ToolStripStatusLabelBorderSides.Left
        tssPrintProgress.ForeColor = SystemColors.ActiveCaption
        tssPrintProgress.Name = "tssPrintProgress"
        tssPrintProgress.Size = New Size(25, 26)
        tssPrintProgress.Text = "   "
        tssPrintProgress.TextAlign = ContentAlignment.MiddleLeft
        tssStatus.Name = "tssStatus"
        tssStatus.Size = New Size(849, 26)
        tssStatus.Spring = True
        tssStatus.Text = "   "
        tssStatus.TextAlign = ContentAlignment.MiddleRight
        tssProgress.Name = "tssProgress"
        tssProgress.Size = New Size(146, 25)
        tssUpdateCount.Name = "tssUpdateCount"
        tssUpdateCount.Size = New Size(15, 26)
        tssUpdateCount.Text = "-"
        tsbEnableRefresh.DisplayStyle = ToolStripItemDisplayStyle.Image
        tsbEnableRefresh.DropDownButtonWidth = 0
        tsbEnableRefresh.Enabled = False
        tsbEnableRefresh.Image = My.Resources.Resources.ico_Locked_Sml_16
        tsbEnableRefresh.ImageTransparentColor = Color.Magenta
        tsbEnableRefresh.Name = "tsbEnableRefresh"
        tsbEnableRefresh.Size = New Size(25, 29)
        tsbEnableRefresh.ToolTipText = "Updates in progress"
        TimerHandleQ.Interval = 250
        TimerSceneTabUpdater.Interval = 200
        AutoScaleDimensions = New SizeF(8.0F, 20.0F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = SystemColors.Control
        ClientSize = New Size(1129, 601)
        Controls.Add(TabControlMain)
        Controls.Add(Splitter1)
        Controls.Add(SplitContainer1)
        Controls.Add(Panel1)
        Controls.Add(StatusStrip1)
        Controls.Add(MainMenu1)
        Cursor = Cursors.Default
        DoubleBuffered = True
        Font = New Font("Segoe UI", 11.25F)
        ForeColor = SystemColors.ControlText
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        KeyPreview = True
        Location = New Point(4, 40)
        MainMenuStrip = MainMenu1
        Margin = New Padding(2, 1, 2, 1)
        MinimumSize = New Size(874, 640)
        Name = "frmMain"
        RightToLeft = RightToLeft.No
        StartPosition = FormStartPosition.CenterScreen
        Text = "yWriter7 by Northwind Studio"
        ctxScenes.ResumeLayout(False)
        ctxChapters.ResumeLayout(False)
        ctxNotes.ResumeLayout(False)
        TabControlScene.ResumeLayout(False)
        tabSceneContent.ResumeLayout(False)
        tabSceneDescription.ResumeLayout(False)
        tabSceneCharacters.ResumeLayout(False)
        TableLayoutPanel4.ResumeLayout(False)
        tabSceneLocations.ResumeLayout(False)
        TableLayoutPanel2.ResumeLayout(False)
        ctxSJLRC.ResumeLayout(False)
        tabSceneItems.ResumeLayout(False)
        TableLayoutPanel1.ResumeLayout(False)
        tabSceneNotes.ResumeLayout(False)
        tabSceneGoals.ResumeLayout(False)
        tabSceneGoals.PerformLayout()
        TableLayoutGoals.ResumeLayout(False)
        TableLayoutGoals.PerformLayout()
        ctxAllListsRCOLD.ResumeLayout(False)
        ctxListsRCOLD.ResumeLayout(False)
        MainMenu1.ResumeLayout(False)
        MainMenu1.PerformLayout()
        TabControlMain.ResumeLayout(False)
        TabChapterScenes.ResumeLayout(False)
        TabChapterScenes.PerformLayout()
        Panel2.ResumeLayout(False)
        Panel2.PerformLayout()
        tabProjectNotes.ResumeLayout(False)
        tabProjectNotes.PerformLayout()
        TableLayoutNoteBar.ResumeLayout(False)
        TableLayoutNoteBar.PerformLayout()
        TabProjectChar.ResumeLayout(False)
        TabProjectChar.PerformLayout()
        ctxListProjectChar.ResumeLayout(False)
        TabProjectLoc.ResumeLayout(False)
        TabProjectLoc.PerformLayout()
        ctxListProjectLoc.ResumeLayout(False)
        TabProjectItem.ResumeLayout(False)
        TabProjectItem.PerformLayout()
        ctxListProjectItem.ResumeLayout(False)
        SplitContainer1.Panel1.ResumeLayout(False)
        SplitContainer1.Panel2.ResumeLayout(False)
        CType(SplitContainer1, ComponentModel.ISupportInitialize).EndInit()
        SplitContainer1.ResumeLayout(False)
        Panel3.ResumeLayout(False)
        StatusStrip1.ResumeLayout(False)
        StatusStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub


End Class
