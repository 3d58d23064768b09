Partial Class frmEditor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditor))
        Panel4.Controls.Add(lblRawMarkup)
        Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Panel4.Location = New System.Drawing.Point(3, 218)
        Panel4.Name = "Panel4"
        Panel4.Padding = New System.Windows.Forms.Padding(3)
        Panel4.Size = New System.Drawing.Size(982, 40)
        Panel4.TabIndex = 2
        lblRawMarkup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        lblRawMarkup.Location = New System.Drawing.Point(6, 10)
        lblRawMarkup.Name = "lblRawMarkup"
        lblRawMarkup.Size = New System.Drawing.Size(797, 21)
        lblRawMarkup.TabIndex = 1
        lblRawMarkup.Text = "On this tab you can edit the raw markup code, transferring it back to your scene content if you wish"
        ' 
        ' TabPageDebugRawRTF
        ' 
        TabPageDebugRawRTF.Controls.Add(rtbRawRTF)
        TabPageDebugRawRTF.Controls.Add(Panel5)
        TabPageDebugRawRTF.Location = New System.Drawing.Point(4, 28)
        TabPageDebugRawRTF.Name = "TabPageDebugRawRTF"
        TabPageDebugRawRTF.Padding = New System.Windows.Forms.Padding(3)
        TabPageDebugRawRTF.Size = New System.Drawing.Size(988, 261)
        TabPageDebugRawRTF.TabIndex = 1
        TabPageDebugRawRTF.Tag = "Raw RTF"
        TabPageDebugRawRTF.Text = "Raw RTF"
        TabPageDebugRawRTF.UseVisualStyleBackColor = True
        ' 
        ' rtbRawRTF
        ' 
        rtbRawRTF.AcceptsTab = True
        rtbRawRTF.Dock = System.Windows.Forms.DockStyle.Fill
        rtbRawRTF.Location = New System.Drawing.Point(3, 3)
        rtbRawRTF.Name = "rtbRawRTF"
        rtbRawRTF.ReadOnly = True
        rtbRawRTF.Size = New System.Drawing.Size(982, 224)
        rtbRawRTF.TabIndex = 1
        rtbRawRTF.Text = ""
        ' 
        ' Panel5
        ' 
        Panel5.BackColor = System.Drawing.SystemColors.Control
        Panel5.Controls.Add(Label9)
        Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Panel5.Location = New System.Drawing.Point(3, 227)
        Panel5.Name = "Panel5"
        Panel5.Padding = New System.Windows.Forms.Padding(3)
        Panel5.Size = New System.Drawing.Size(982, 31)
        Panel5.TabIndex = 3
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Label9.Location = New System.Drawing.Point(3, 3)
        Label9.Name = "Label9"
        Label9.Size = New System.Drawing.Size(361, 20)
        Label9.TabIndex = 1
        Label9.Text = "On this tab you can VIEW (not edit) the raw RTF code."
        ' 
        ' TabPageDebugGeneratedRTF
        ' 
        TabPageDebugGeneratedRTF.Controls.Add(rtbGenRTF)
        TabPageDebugGeneratedRTF.Controls.Add(Panel1)
        TabPageDebugGeneratedRTF.Location = New System.Drawing.Point(4, 28)
        TabPageDebugGeneratedRTF.Name = "TabPageDebugGeneratedRTF"
        TabPageDebugGeneratedRTF.Size = New System.Drawing.Size(988, 261)
        TabPageDebugGeneratedRTF.TabIndex = 2
        TabPageDebugGeneratedRTF.Tag = "Generated RTF"
        TabPageDebugGeneratedRTF.Text = "Generated RTF"
        TabPageDebugGeneratedRTF.UseVisualStyleBackColor = True
        ' 
        ' rtbGenRTF
        ' 
        rtbGenRTF.AcceptsTab = True
        rtbGenRTF.Dock = System.Windows.Forms.DockStyle.Fill
        rtbGenRTF.Location = New System.Drawing.Point(0, 0)
        rtbGenRTF.Name = "rtbGenRTF"
        rtbGenRTF.ReadOnly = True
        rtbGenRTF.Size = New System.Drawing.Size(988, 231)
        rtbGenRTF.TabIndex = 4
        rtbGenRTF.Text = ""
        ' 
        ' Panel1
        ' 
        Panel1.BackColor = System.Drawing.SystemColors.Control
        Panel1.Controls.Add(Label13)
        Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Panel1.Location = New System.Drawing.Point(0, 231)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(3)
        Panel1.Size = New System.Drawing.Size(988, 30)
        Panel1.TabIndex = 5
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.Dock = System.Windows.Forms.DockStyle.Fill
        Label13.Location = New System.Drawing.Point(3, 3)
        Label13.Name = "Label13"
        Label13.Size = New System.Drawing.Size(475, 20)
        Label13.TabIndex = 1
        Label13.Text = "On this tab you can VIEW (not edit) the RTF code yWriter will generate."
        ' 
        ' TabPageDebugPlainText
        ' 
        TabPageDebugPlainText.Controls.Add(rtbPlainText)
        TabPageDebugPlainText.Controls.Add(Label15)
        TabPageDebugPlainText.Location = New System.Drawing.Point(4, 28)
        TabPageDebugPlainText.Name = "TabPageDebugPlainText"
        TabPageDebugPlainText.Size = New System.Drawing.Size(988, 261)
        TabPageDebugPlainText.TabIndex = 3
        TabPageDebugPlainText.Tag = "Plain Text"
        TabPageDebugPlainText.Text = "Plain Text"
        TabPageDebugPlainText.UseVisualStyleBackColor = True
        ' 
        ' rtbPlainText
        ' 
        rtbPlainText.AcceptsTab = True
        rtbPlainText.Dock = System.Windows.Forms.DockStyle.Fill
        rtbPlainText.Location = New System.Drawing.Point(0, 0)
        rtbPlainText.Name = "rtbPlainText"
        rtbPlainText.ReadOnly = True
        rtbPlainText.Size = New System.Drawing.Size(988, 237)
        rtbPlainText.TabIndex = 6
        rtbPlainText.Text = ""
        ' 
        ' Label15
        ' 
        Label15.BackColor = System.Drawing.SystemColors.Control
        Label15.Dock = System.Windows.Forms.DockStyle.Bottom
        Label15.Location = New System.Drawing.Point(0, 237)
        Label15.Name = "Label15"
        Label15.Size = New System.Drawing.Size(988, 24)
        Label15.TabIndex = 5
        Label15.Text = "On this tab you can VIEW (not edit) the plain text for this scene"
        ' 
        ' TimerBackup
        ' 
        TimerBackup.Interval = 5000
        ' 
        ' frmEditor
        ' 
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        BackColor = System.Drawing.SystemColors.Control
        ClientSize = New System.Drawing.Size(1052, 630)
        Controls.Add(PanelTabs)
        Controls.Add(MainMenu1)
        Controls.Add(TableChapterSceneSelect)
        Controls.Add(Panel2)
        Controls.Add(StatusStrip1)
        Cursor = System.Windows.Forms.Cursors.Default
        DoubleBuffered = True
        Font = New System.Drawing.Font("Segoe UI", 11.25F)
        Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        KeyPreview = True
        Location = New System.Drawing.Point(4, 43)
        MainMenuStrip = MainMenu1
        Margin = New System.Windows.Forms.Padding(4)
        MinimumSize = New System.Drawing.Size(510, 334)
        Name = "frmEditor"
        RightToLeft = System.Windows.Forms.RightToLeft.No
        StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Text = " "
        ctxListsRC.ResumeLayout(False)
        MainMenu1.ResumeLayout(False)
        MainMenu1.PerformLayout()
        ctxRC.ResumeLayout(False)
        StatusStrip1.ResumeLayout(False)
        StatusStrip1.PerformLayout()
        TableChapterSceneSelect.ResumeLayout(False)
        TableChapterSceneSelect.PerformLayout()
        Panel2.ResumeLayout(False)
        Panel2.PerformLayout()
        TableLayoutPanel6.ResumeLayout(False)
        TableLayoutPanel6.PerformLayout()
        TableLayoutPanel8.ResumeLayout(False)
        PanelTabs.ResumeLayout(False)
        TabControlMain.ResumeLayout(False)
        TabContent.ResumeLayout(False)
        TabContent.PerformLayout()
        PanelMainTextPadding.ResumeLayout(False)
        PanelDescMain.ResumeLayout(False)
        ToolStripFontbar.ResumeLayout(False)
        ToolStripFontbar.PerformLayout()
        TabDetails.ResumeLayout(False)
        GroupBox1.ResumeLayout(False)
        TableLayoutPanel3.ResumeLayout(False)
        TableLayoutPanel3.PerformLayout()
        GroupBox4.ResumeLayout(False)
        GroupBox3.ResumeLayout(False)
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        TabCharacters.ResumeLayout(False)
        TabCharacters.PerformLayout()
        TableLayoutPanel5.ResumeLayout(False)
        TableLayoutPanel4.ResumeLayout(False)
        TabLocations.ResumeLayout(False)
        TableLayoutPanel7.ResumeLayout(False)
        TabItems.ResumeLayout(False)
        TableLayoutPanel9.ResumeLayout(False)
        TabNotes.ResumeLayout(False)
        tabImage.ResumeLayout(False)
        tabImage.PerformLayout()
        CType(Picture1, ComponentModel.ISupportInitialize).EndInit()
        CType(Image2, ComponentModel.ISupportInitialize).EndInit()
        TabExporting.ResumeLayout(False)
        Panel3.ResumeLayout(False)
        PanelTagSelection.ResumeLayout(False)
        PanelAllTags.ResumeLayout(False)
        PanelExporterTag.ResumeLayout(False)
        PanelExportCondAll.ResumeLayout(False)
        PanelSpecificExportOpts.ResumeLayout(False)
        tabTime.ResumeLayout(False)
        fraDHM.ResumeLayout(False)
        fraDHM.PerformLayout()
        fraSpecificDateTime.ResumeLayout(False)
        fraLasts.ResumeLayout(False)
        fraLasts.PerformLayout()
        tabMarkup.ResumeLayout(False)
        TabControlDebug.ResumeLayout(False)
        TabPageDebugMarkup.ResumeLayout(False)
        Panel4.ResumeLayout(False)
        TabPageDebugRawRTF.ResumeLayout(False)
        Panel5.ResumeLayout(False)
        Panel5.PerformLayout()
        TabPageDebugGeneratedRTF.ResumeLayout(False)
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        TabPageDebugPlainText.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
