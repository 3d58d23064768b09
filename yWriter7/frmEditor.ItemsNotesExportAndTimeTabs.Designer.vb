Partial Class frmEditor
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()

        Me.ListLocUsed.ContextMenuStrip = Me.ctxListsRC
        Me.ListLocUsed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListLocUsed.FocusedItem = Nothing
        Me.ListLocUsed.FocusedRow = Nothing
        Me.ListLocUsed.FocusFrameColor = System.Drawing.SystemColors.GrayText
        Me.ListLocUsed.HighlightBG = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.ListLocUsed.HighlightFG = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.ListLocUsed.IconResource = Nothing
        Me.ListLocUsed.Location = New System.Drawing.Point(3, 3)
        Me.ListLocUsed.Name = "ListLocUsed"
        Me.ListLocUsed.RowPadding = 2.0!
        Me.ListLocUsed.Size = New System.Drawing.Size(508, 442)
        Me.ListLocUsed.TabIndex = 0
        Me.ListLocUsed.UnfocusedRowBG = System.Drawing.SystemColors.InactiveCaption
        Me.ListLocUsed.UnfocusedRowFG = System.Drawing.SystemColors.InactiveCaptionText
        '
        'ListLocAll
        '
        Me.ListLocAll.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.ListLocAll.AllowDrop = True
        Me.ListLocAll.ContextMenuStrip = Me.ctxListsRC
        Me.ListLocAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListLocAll.FocusedItem = Nothing
        Me.ListLocAll.FocusedRow = Nothing
        Me.ListLocAll.FocusFrameColor = System.Drawing.SystemColors.GrayText
        Me.ListLocAll.HighlightBG = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.ListLocAll.HighlightFG = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.ListLocAll.IconResource = Nothing
        Me.ListLocAll.Location = New System.Drawing.Point(517, 3)
        Me.ListLocAll.Name = "ListLocAll"
        Me.ListLocAll.RowPadding = 2.0!
        Me.ListLocAll.Size = New System.Drawing.Size(508, 442)
        Me.ListLocAll.TabIndex = 1
        Me.ListLocAll.UnfocusedRowBG = System.Drawing.SystemColors.InactiveCaption
        Me.ListLocAll.UnfocusedRowFG = System.Drawing.SystemColors.InactiveCaptionText
        '
        'TabItems
        '
        Me.TabItems.Controls.Add(Me.TableLayoutPanel9)
        Me.TabItems.Location = New System.Drawing.Point(4, 23)
        Me.TabItems.Margin = New System.Windows.Forms.Padding(4)
        Me.TabItems.Name = "TabItems"
        Me.TabItems.Padding = New System.Windows.Forms.Padding(4)
        Me.TabItems.Size = New System.Drawing.Size(1036, 456)
        Me.TabItems.TabIndex = 6
        Me.TabItems.Text = "Items"
        Me.TabItems.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel9
        '
        Me.TableLayoutPanel9.ColumnCount = 2
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel9.Controls.Add(Me.ListItemsUsed, 0, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.ListItemsAll, 1, 0)
        Me.TableLayoutPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel9.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel9.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        Me.TableLayoutPanel9.RowCount = 1
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel9.Size = New System.Drawing.Size(1028, 448)
        Me.TableLayoutPanel9.TabIndex = 1
        '
        'ListItemsUsed
        '
        Me.ListItemsUsed.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.ListItemsUsed.AllowDrop = True
        Me.ListItemsUsed.ContextMenuStrip = Me.ctxListsRC
        Me.ListItemsUsed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListItemsUsed.FocusedItem = Nothing
        Me.ListItemsUsed.FocusedRow = Nothing
        Me.ListItemsUsed.FocusFrameColor = System.Drawing.SystemColors.GrayText
        Me.ListItemsUsed.HighlightBG = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.ListItemsUsed.HighlightFG = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.ListItemsUsed.IconResource = Nothing
        Me.ListItemsUsed.Location = New System.Drawing.Point(3, 3)
        Me.ListItemsUsed.Name = "ListItemsUsed"
        Me.ListItemsUsed.RowPadding = 2.0!
        Me.ListItemsUsed.Size = New System.Drawing.Size(508, 442)
        Me.ListItemsUsed.TabIndex = 0
        Me.ListItemsUsed.UnfocusedRowBG = System.Drawing.SystemColors.InactiveCaption
        Me.ListItemsUsed.UnfocusedRowFG = System.Drawing.SystemColors.InactiveCaptionText
        '
        'ListItemsAll
        '
        Me.ListItemsAll.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.ListItemsAll.AllowDrop = True
        Me.ListItemsAll.ContextMenuStrip = Me.ctxListsRC
        Me.ListItemsAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListItemsAll.FocusedItem = Nothing
        Me.ListItemsAll.FocusedRow = Nothing
        Me.ListItemsAll.FocusFrameColor = System.Drawing.SystemColors.GrayText
        Me.ListItemsAll.HighlightBG = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.ListItemsAll.HighlightFG = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.ListItemsAll.IconResource = Nothing
        Me.ListItemsAll.Location = New System.Drawing.Point(517, 3)
        Me.ListItemsAll.Name = "ListItemsAll"
        Me.ListItemsAll.RowPadding = 2.0!
        Me.ListItemsAll.Size = New System.Drawing.Size(508, 442)
        Me.ListItemsAll.TabIndex = 1
        Me.ListItemsAll.UnfocusedRowBG = System.Drawing.SystemColors.InactiveCaption
        Me.ListItemsAll.UnfocusedRowFG = System.Drawing.SystemColors.InactiveCaptionText
        '
        'TabNotes
        '
        Me.TabNotes.Controls.Add(Me.txtNotes)
        Me.TabNotes.Location = New System.Drawing.Point(4, 23)
        Me.TabNotes.Margin = New System.Windows.Forms.Padding(4)
        Me.TabNotes.Name = "TabNotes"
        Me.TabNotes.Padding = New System.Windows.Forms.Padding(4)
        Me.TabNotes.Size = New System.Drawing.Size(1036, 456)
        Me.TabNotes.TabIndex = 4
        Me.TabNotes.Text = "Notes / Todo"
        Me.TabNotes.UseVisualStyleBackColor = True
        '
        'tabImage
        '
        Me.tabImage.Controls.Add(Me.Picture1)
        Me.tabImage.Controls.Add(Me.txtImageFile)
        Me.tabImage.Controls.Add(Me.cmdClear)
        Me.tabImage.Controls.Add(Me.cmdSelectImage)
        Me.tabImage.Controls.Add(Me.Image2)
        Me.tabImage.Controls.Add(Me.lblImageData)
        Me.tabImage.Location = New System.Drawing.Point(4, 23)
        Me.tabImage.Margin = New System.Windows.Forms.Padding(4)
        Me.tabImage.Name = "tabImage"
        Me.tabImage.Size = New System.Drawing.Size(1036, 456)
        Me.tabImage.TabIndex = 3
        Me.tabImage.Text = "Picture"
        Me.tabImage.UseVisualStyleBackColor = True
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(32, 88)
        Me.Picture1.Margin = New System.Windows.Forms.Padding(4)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(62, 49)
        Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Picture1.TabIndex = 29
        Me.Picture1.TabStop = False
        Me.Picture1.Visible = False
        '
        'txtImageFile
        '
        Me.txtImageFile.AcceptsReturn = True
        Me.txtImageFile.BackColor = System.Drawing.SystemColors.Window
        Me.txtImageFile.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtImageFile.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImageFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtImageFile.Location = New System.Drawing.Point(18, 48)
        Me.txtImageFile.Margin = New System.Windows.Forms.Padding(4)
        Me.txtImageFile.MaxLength = 0
        Me.txtImageFile.Name = "txtImageFile"
        Me.txtImageFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtImageFile.Size = New System.Drawing.Size(185, 29)
        Me.txtImageFile.TabIndex = 28
        Me.txtImageFile.Visible = False
        '
        'cmdClear
        '
        Me.cmdClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClear.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClear.Location = New System.Drawing.Point(937, 78)
        Me.cmdClear.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClear.Size = New System.Drawing.Size(86, 48)
        Me.cmdClear.TabIndex = 27
        Me.cmdClear.Text = "Clear"
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'Image2
        '
        Me.Image2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image2.Location = New System.Drawing.Point(121, 88)
        Me.Image2.Margin = New System.Windows.Forms.Padding(4)
        Me.Image2.Name = "Image2"
        Me.Image2.Size = New System.Drawing.Size(84, 69)
        Me.Image2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image2.TabIndex = 31
        Me.Image2.TabStop = False
        '
        'lblImageData
        '
        Me.lblImageData.BackColor = System.Drawing.SystemColors.Control
        Me.lblImageData.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblImageData.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImageData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImageData.Location = New System.Drawing.Point(28, 17)
        Me.lblImageData.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblImageData.Name = "lblImageData"
        Me.lblImageData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblImageData.Size = New System.Drawing.Size(135, 27)
        Me.lblImageData.TabIndex = 30
        Me.lblImageData.Visible = False
        '
        'TabExporting
        '
        Me.TabExporting.Controls.Add(Me.Panel3)
        Me.TabExporting.Location = New System.Drawing.Point(4, 23)
        Me.TabExporting.Margin = New System.Windows.Forms.Padding(4)
        Me.TabExporting.Name = "TabExporting"
        Me.TabExporting.Padding = New System.Windows.Forms.Padding(4)
        Me.TabExporting.Size = New System.Drawing.Size(1036, 456)
        Me.TabExporting.TabIndex = 8
        Me.TabExporting.Text = "Exporting"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.PanelTagSelection)
        Me.Panel3.Controls.Add(Me.chkExporterTagPresent)
        Me.Panel3.Controls.Add(Me.chkAppendToPrev)
        Me.Panel3.Controls.Add(Me.PanelExportCondAll)
        Me.Panel3.Controls.Add(Me.PanelSpecificExportOpts)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.optConditions)
        Me.Panel3.Controls.Add(Me.optAlways)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(4, 4)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1028, 448)
        Me.Panel3.TabIndex = 0
        '
        'PanelTagSelection
        '
        Me.PanelTagSelection.Controls.Add(Me.Label17)
        Me.PanelTagSelection.Controls.Add(Me.PanelAllTags)
        Me.PanelTagSelection.Controls.Add(Me.PanelExporterTag)
        Me.PanelTagSelection.Location = New System.Drawing.Point(563, 98)
        Me.PanelTagSelection.Name = "PanelTagSelection"
        Me.PanelTagSelection.Size = New System.Drawing.Size(321, 312)
        Me.PanelTagSelection.TabIndex = 23
        Me.PanelTagSelection.Visible = False
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label17.Location = New System.Drawing.Point(0, 216)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(321, 96)
        Me.Label17.TabIndex = 23
        Me.Label17.Text = "For this scene to be included in an export, at least one of the tags in the right" &
    "-hand list must also be selected in the exporter."
        '
        'PanelAllTags
        '
        Me.PanelAllTags.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelAllTags.Controls.Add(Me.ListAllTags)
        Me.PanelAllTags.Controls.Add(Me.Label14)
        Me.PanelAllTags.Location = New System.Drawing.Point(4, 3)
        Me.PanelAllTags.Name = "PanelAllTags"
        Me.PanelAllTags.Size = New System.Drawing.Size(145, 210)
        Me.PanelAllTags.TabIndex = 22
        '
        'ListAllTags
        '
        Me.ListAllTags.AllowDrop = True
        Me.ListAllTags.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListAllTags.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListAllTags.FormattingEnabled = True
        Me.ListAllTags.ItemHeight = 20
        Me.ListAllTags.Location = New System.Drawing.Point(0, 0)
        Me.ListAllTags.Name = "ListAllTags"
        Me.ListAllTags.Size = New System.Drawing.Size(143, 188)
        Me.ListAllTags.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label14.Location = New System.Drawing.Point(0, 188)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(143, 20)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "All Tags"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PanelExporterTag
        '
        Me.PanelExporterTag.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelExporterTag.Controls.Add(Me.ListActiveTags)
        Me.PanelExporterTag.Controls.Add(Me.Label16)
        Me.PanelExporterTag.Location = New System.Drawing.Point(174, 3)
        Me.PanelExporterTag.Name = "PanelExporterTag"
        Me.PanelExporterTag.Size = New System.Drawing.Size(144, 209)
        Me.PanelExporterTag.TabIndex = 21
        '
        'ListActiveTags
        '
        Me.ListActiveTags.AllowDrop = True
        Me.ListActiveTags.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListActiveTags.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListActiveTags.FormattingEnabled = True
        Me.ListActiveTags.ItemHeight = 20
        Me.ListActiveTags.Location = New System.Drawing.Point(0, 0)
        Me.ListActiveTags.Name = "ListActiveTags"
        Me.ListActiveTags.Size = New System.Drawing.Size(142, 187)
        Me.ListActiveTags.TabIndex = 0
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label16.Location = New System.Drawing.Point(0, 187)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(142, 20)
        Me.Label16.TabIndex = 2
        Me.Label16.Text = "Active Tags"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkExporterTagPresent
        '
        Me.chkExporterTagPresent.Location = New System.Drawing.Point(576, 56)
        Me.chkExporterTagPresent.Name = "chkExporterTagPresent"
        Me.chkExporterTagPresent.Size = New System.Drawing.Size(377, 24)
        Me.chkExporterTagPresent.TabIndex = 20
        Me.chkExporterTagPresent.Text = "Exporter must be tagged with..."
        Me.chkExporterTagPresent.UseVisualStyleBackColor = True
        '
        'PanelExportCondAll
        '
        Me.PanelExportCondAll.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelExportCondAll.Controls.Add(Me.Label3)
        Me.PanelExportCondAll.Location = New System.Drawing.Point(46, 98)
        Me.PanelExportCondAll.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelExportCondAll.Name = "PanelExportCondAll"
        Me.PanelExportCondAll.Size = New System.Drawing.Size(170, 208)
        Me.PanelExportCondAll.TabIndex = 1
        Me.PanelExportCondAll.Visible = False
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(168, 206)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "This scene will always be exported (unless overridden by tag option)"
        '
        'PanelSpecificExportOpts
        '
        Me.PanelSpecificExportOpts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelSpecificExportOpts.Controls.Add(Me.chkWhenHTML)
        Me.PanelSpecificExportOpts.Controls.Add(Me.chkWhenText)
        Me.PanelSpecificExportOpts.Controls.Add(Me.chkWhenRTFChapters)
        Me.PanelSpecificExportOpts.Controls.Add(Me.chkWhenRTF)
        Me.PanelSpecificExportOpts.Controls.Add(Me.chkWhenLatex)
        Me.PanelSpecificExportOpts.Location = New System.Drawing.Point(268, 99)
        Me.PanelSpecificExportOpts.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelSpecificExportOpts.Name = "PanelSpecificExportOpts"
        Me.PanelSpecificExportOpts.Size = New System.Drawing.Size(269, 208)
        Me.PanelSpecificExportOpts.TabIndex = 4
        Me.PanelSpecificExportOpts.Visible = False
        '
        'chkWhenHTML
        '
        Me.chkWhenHTML.Location = New System.Drawing.Point(4, 4)
        Me.chkWhenHTML.Margin = New System.Windows.Forms.Padding(4)
        Me.chkWhenHTML.Name = "chkWhenHTML"
        Me.chkWhenHTML.Size = New System.Drawing.Size(205, 24)
        Me.chkWhenHTML.TabIndex = 0
        Me.chkWhenHTML.Text = "Exporting HTML"
        Me.chkWhenHTML.UseVisualStyleBackColor = True
        '
        'chkWhenText
        '
        Me.chkWhenText.Location = New System.Drawing.Point(4, 46)
        Me.chkWhenText.Margin = New System.Windows.Forms.Padding(4)
        Me.chkWhenText.Name = "chkWhenText"
        Me.chkWhenText.Size = New System.Drawing.Size(193, 24)
        Me.chkWhenText.TabIndex = 0
        Me.chkWhenText.Text = "Exporting Text"
        Me.chkWhenText.UseVisualStyleBackColor = True
        '
        'chkWhenRTF
        '
        Me.chkWhenRTF.Location = New System.Drawing.Point(4, 88)
        Me.chkWhenRTF.Margin = New System.Windows.Forms.Padding(4)
        Me.chkWhenRTF.Name = "chkWhenRTF"
        Me.chkWhenRTF.Size = New System.Drawing.Size(189, 24)
        Me.chkWhenRTF.TabIndex = 0
        Me.chkWhenRTF.Text = "Exporting RTF"
        Me.chkWhenRTF.UseVisualStyleBackColor = True
        '
        'chkWhenLatex
        '
        Me.chkWhenLatex.Location = New System.Drawing.Point(4, 168)
        Me.chkWhenLatex.Margin = New System.Windows.Forms.Padding(4)
        Me.chkWhenLatex.Name = "chkWhenLatex"
        Me.chkWhenLatex.Size = New System.Drawing.Size(205, 24)
        Me.chkWhenLatex.TabIndex = 0
        Me.chkWhenLatex.Text = "Exporting LaTeX"
        Me.chkWhenLatex.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 18)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(251, 20)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "When exporting, include this scene ..."
        '
        'optConditions
        '
        Me.optConditions.Location = New System.Drawing.Point(287, 55)
        Me.optConditions.Margin = New System.Windows.Forms.Padding(4)
        Me.optConditions.Name = "optConditions"
        Me.optConditions.Size = New System.Drawing.Size(193, 24)
        Me.optConditions.TabIndex = 2
        Me.optConditions.Text = "Only when ..."
        Me.optConditions.UseVisualStyleBackColor = True
        '
        'optAlways
        '
        Me.optAlways.Checked = True
        Me.optAlways.Location = New System.Drawing.Point(34, 55)
        Me.optAlways.Margin = New System.Windows.Forms.Padding(4)
        Me.optAlways.Name = "optAlways"
        Me.optAlways.Size = New System.Drawing.Size(140, 24)
        Me.optAlways.TabIndex = 1
        Me.optAlways.TabStop = True
        Me.optAlways.Text = "Always"
        Me.optAlways.UseVisualStyleBackColor = True
        '
        'tabTime
        '
        Me.tabTime.Controls.Add(Me.fraDHM)
        Me.tabTime.Controls.Add(Me.fraSpecificDateTime)
        Me.tabTime.Controls.Add(Me.fraLasts)
        Me.tabTime.Location = New System.Drawing.Point(4, 23)
        Me.tabTime.Margin = New System.Windows.Forms.Padding(4)
        Me.tabTime.Name = "tabTime"
        Me.tabTime.Padding = New System.Windows.Forms.Padding(4)
        Me.tabTime.Size = New System.Drawing.Size(1036, 456)
        Me.tabTime.TabIndex = 9
        Me.tabTime.Text = "Time"
        '
        'fraDHM
        '
        Me.fraDHM.BackColor = System.Drawing.Color.Transparent
        Me.fraDHM.Controls.Add(Me.cmdSwitchDateMode1)
        Me.fraDHM.Controls.Add(Me.cmbHour)
        Me.fraDHM.Controls.Add(Me.txtDay)
        Me.fraDHM.Controls.Add(Me.cmbMinute)
        Me.fraDHM.Controls.Add(Me._Label7_0)
        Me.fraDHM.Controls.Add(Me._Label7_1)
        Me.fraDHM.Controls.Add(Me._Label7_2)
        Me.fraDHM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraDHM.Location = New System.Drawing.Point(15, 43)
        Me.fraDHM.Margin = New System.Windows.Forms.Padding(4)
        Me.fraDHM.Name = "fraDHM"
        Me.fraDHM.Padding = New System.Windows.Forms.Padding(0)
        Me.fraDHM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraDHM.Size = New System.Drawing.Size(509, 80)
        Me.fraDHM.TabIndex = 20
        Me.fraDHM.TabStop = False
        Me.fraDHM.Text = "Day/Hour/Minute scene begins"
        '
        'cmbHour
        '
        Me.cmbHour.AccessibleName = "Hour scene begins"
        Me.cmbHour.BackColor = System.Drawing.SystemColors.Window
        Me.cmbHour.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbHour.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHour.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbHour.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbHour.Location = New System.Drawing.Point(140, 32)
        Me.cmbHour.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbHour.Name = "cmbHour"
        Me.cmbHour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbHour.Size = New System.Drawing.Size(75, 29)
        Me.cmbHour.TabIndex = 10
        '
        'txtDay
        '
        Me.txtDay.AcceptsReturn = True
        Me.txtDay.AccessibleName = "Day scene begins"
        Me.txtDay.BackColor = System.Drawing.SystemColors.Window
        Me.txtDay.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDay.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDay.Location = New System.Drawing.Point(46, 33)
        Me.txtDay.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDay.MaxLength = 0
        Me.txtDay.Name = "txtDay"
        Me.txtDay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDay.Size = New System.Drawing.Size(40, 29)
        Me.txtDay.TabIndex = 9
        Me.txtDay.Text = "0"
        Me.txtDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmbMinute
        '
        Me.cmbMinute.AccessibleName = "Minute scene begins"
        Me.cmbMinute.BackColor = System.Drawing.SystemColors.Window
        Me.cmbMinute.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbMinute.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMinute.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMinute.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbMinute.Location = New System.Drawing.Point(265, 32)
        Me.cmbMinute.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbMinute.Name = "cmbMinute"
        Me.cmbMinute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbMinute.Size = New System.Drawing.Size(75, 29)
        Me.cmbMinute.TabIndex = 11
        '
        '_Label7_0
        '
        Me._Label7_0.BackColor = System.Drawing.Color.Transparent
        Me._Label7_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_0.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label7_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_0.Location = New System.Drawing.Point(17, 35)
        Me._Label7_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label7_0.Name = "_Label7_0"
        Me._Label7_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_0.Size = New System.Drawing.Size(21, 21)
        Me._Label7_0.TabIndex = 21
        Me._Label7_0.Text = "D"
        Me._Label7_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label7_1
        '
        Me._Label7_1.BackColor = System.Drawing.Color.Transparent
        Me._Label7_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label7_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_1.Location = New System.Drawing.Point(107, 35)
        Me._Label7_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label7_1.Name = "_Label7_1"
        Me._Label7_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_1.Size = New System.Drawing.Size(21, 21)
        Me._Label7_1.TabIndex = 31
        Me._Label7_1.Text = "H"
        Me._Label7_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label7_2
        '
        Me._Label7_2.BackColor = System.Drawing.Color.Transparent
        Me._Label7_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_2.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label7_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_2.Location = New System.Drawing.Point(233, 35)
        Me._Label7_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label7_2.Name = "_Label7_2"
        Me._Label7_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_2.Size = New System.Drawing.Size(24, 21)
        Me._Label7_2.TabIndex = 30
        Me._Label7_2.Text = "M"
        Me._Label7_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'fraSpecificDateTime
        '
        Me.fraSpecificDateTime.BackColor = System.Drawing.Color.Transparent
        Me.fraSpecificDateTime.Controls.Add(Me.Label11)
        Me.fraSpecificDateTime.Controls.Add(Me.Label10)
        Me.fraSpecificDateTime.Controls.Add(Me.cmdSwitchDateMode2)
        Me.fraSpecificDateTime.Controls.Add(Me.lblSpecificTime)
        Me.fraSpecificDateTime.Controls.Add(Me.lblSpecificDate)
        Me.fraSpecificDateTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSpecificDateTime.Location = New System.Drawing.Point(15, 251)
        Me.fraSpecificDateTime.Margin = New System.Windows.Forms.Padding(4)
        Me.fraSpecificDateTime.Name = "fraSpecificDateTime"
        Me.fraSpecificDateTime.Padding = New System.Windows.Forms.Padding(0)
        Me.fraSpecificDateTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSpecificDateTime.Size = New System.Drawing.Size(509, 80)
        Me.fraSpecificDateTime.TabIndex = 26
        Me.fraSpecificDateTime.TabStop = False
        Me.fraSpecificDateTime.Text = "Specific Date/Time of scene"
        Me.fraSpecificDateTime.Visible = False
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(193, 38)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 20)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "Time:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(4, 38)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 20)
        Me.Label10.TabIndex = 34
        Me.Label10.Text = "Date:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdSwitchDateMode2
        '
        Me.cmdSwitchDateMode2.AccessibleName = "Switch to day, hour, minute"
        Me.cmdSwitchDateMode2.Location = New System.Drawing.Point(381, 27)
        Me.cmdSwitchDateMode2.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSwitchDateMode2.Name = "cmdSwitchDateMode2"
        Me.cmdSwitchDateMode2.Size = New System.Drawing.Size(115, 42)
        Me.cmdSwitchDateMode2.TabIndex = 15
        Me.cmdSwitchDateMode2.Text = "Switch Mode"
        Me.cmdSwitchDateMode2.UseVisualStyleBackColor = True
        '
        'lblSpecificTime
        '
        Me.lblSpecificTime.AccessibleName = "Time of scene"
        Me.lblSpecificTime.BackColor = System.Drawing.SystemColors.Window
        Me.lblSpecificTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSpecificTime.Location = New System.Drawing.Point(256, 35)
        Me.lblSpecificTime.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSpecificTime.Name = "lblSpecificTime"
        Me.lblSpecificTime.Size = New System.Drawing.Size(95, 28)
        Me.lblSpecificTime.TabIndex = 14
        Me.lblSpecificTime.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSpecificDate
        '
        Me.lblSpecificDate.AccessibleName = "Date of scene"
        Me.lblSpecificDate.BackColor = System.Drawing.SystemColors.Window
        Me.lblSpecificDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSpecificDate.Location = New System.Drawing.Point(68, 35)
        Me.lblSpecificDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSpecificDate.Name = "lblSpecificDate"
        Me.lblSpecificDate.Size = New System.Drawing.Size(117, 28)
        Me.lblSpecificDate.TabIndex = 13
        Me.lblSpecificDate.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'fraLasts
        '
        Me.fraLasts.BackColor = System.Drawing.Color.Transparent
        Me.fraLasts.Controls.Add(Me.cmbLastsHours)
        Me.fraLasts.Controls.Add(Me.txtLastsDays)
        Me.fraLasts.Controls.Add(Me.cmbLastsMinutes)
        Me.fraLasts.Controls.Add(Me._Label7_5)
        Me.fraLasts.Controls.Add(Me._Label7_4)
        Me.fraLasts.Controls.Add(Me._Label7_3)
        Me.fraLasts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraLasts.Location = New System.Drawing.Point(15, 131)
        Me.fraLasts.Margin = New System.Windows.Forms.Padding(4)
        Me.fraLasts.Name = "fraLasts"
        Me.fraLasts.Padding = New System.Windows.Forms.Padding(0)
        Me.fraLasts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraLasts.Size = New System.Drawing.Size(354, 78)
        Me.fraLasts.TabIndex = 19
        Me.fraLasts.TabStop = False
        Me.fraLasts.Text = "Amount of time scene lasts"
        '
        'cmbLastsHours
        '
        Me.cmbLastsHours.AccessibleName = "Hours scene lasts"
        Me.cmbLastsHours.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLastsHours.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbLastsHours.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLastsHours.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLastsHours.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbLastsHours.Location = New System.Drawing.Point(144, 32)
        Me.cmbLastsHours.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbLastsHours.Name = "cmbLastsHours"
        Me.cmbLastsHours.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbLastsHours.Size = New System.Drawing.Size(75, 29)
        Me.cmbLastsHours.TabIndex = 17
        '
        'txtLastsDays
        '
        Me.txtLastsDays.AcceptsReturn = True
        Me.txtLastsDays.AccessibleName = "Days scene lasts"
        Me.txtLastsDays.BackColor = System.Drawing.SystemColors.Window
        Me.txtLastsDays.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLastsDays.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLastsDays.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLastsDays.Location = New System.Drawing.Point(50, 33)
        Me.txtLastsDays.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLastsDays.MaxLength = 0
        Me.txtLastsDays.Name = "txtLastsDays"
        Me.txtLastsDays.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLastsDays.Size = New System.Drawing.Size(40, 29)
        Me.txtLastsDays.TabIndex = 16
        Me.txtLastsDays.Text = "0"
        Me.txtLastsDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmbLastsMinutes
        '
        Me.cmbLastsMinutes.AccessibleName = "Minutes scene lasts"
        Me.cmbLastsMinutes.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLastsMinutes.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbLastsMinutes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLastsMinutes.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLastsMinutes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbLastsMinutes.Location = New System.Drawing.Point(269, 32)
        Me.cmbLastsMinutes.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbLastsMinutes.Name = "cmbLastsMinutes"
        Me.cmbLastsMinutes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbLastsMinutes.Size = New System.Drawing.Size(75, 29)
        Me.cmbLastsMinutes.TabIndex = 18
        '
        '_Label7_5
        '
        Me._Label7_5.BackColor = System.Drawing.Color.Transparent
        Me._Label7_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_5.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label7_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_5.Location = New System.Drawing.Point(13, 38)
        Me._Label7_5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label7_5.Name = "_Label7_5"
        Me._Label7_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_5.Size = New System.Drawing.Size(30, 28)
        Me._Label7_5.TabIndex = 25
        Me._Label7_5.Text = "D"
        Me._Label7_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label7_4
        '
        Me._Label7_4.BackColor = System.Drawing.Color.Transparent
        Me._Label7_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_4.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label7_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_4.Location = New System.Drawing.Point(107, 36)
        Me._Label7_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label7_4.Name = "_Label7_4"
        Me._Label7_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_4.Size = New System.Drawing.Size(30, 25)
        Me._Label7_4.TabIndex = 24
        Me._Label7_4.Text = "H"
        Me._Label7_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label7_3
        '
        Me._Label7_3.BackColor = System.Drawing.Color.Transparent
        Me._Label7_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_3.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label7_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_3.Location = New System.Drawing.Point(231, 36)
        Me._Label7_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label7_3.Name = "_Label7_3"
        Me._Label7_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_3.Size = New System.Drawing.Size(30, 28)
        Me._Label7_3.TabIndex = 23
        Me._Label7_3.Text = "M"
        Me._Label7_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tabMarkup
        '
        Me.tabMarkup.Controls.Add(Me.Label8)
        Me.tabMarkup.Controls.Add(Me.TabControlDebug)
        Me.tabMarkup.Location = New System.Drawing.Point(4, 23)
        Me.tabMarkup.Margin = New System.Windows.Forms.Padding(5)
        Me.tabMarkup.Name = "tabMarkup"
        Me.tabMarkup.Padding = New System.Windows.Forms.Padding(2)
        Me.tabMarkup.Size = New System.Drawing.Size(1036, 456)
        Me.tabMarkup.TabIndex = 11
        Me.tabMarkup.Tag = ""
        Me.tabMarkup.Text = "Markup"
        Me.tabMarkup.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.Location = New System.Drawing.Point(23, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(1015, 49)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "This page is mainly for debugging purposes. Don't enter information here."
        '
        'TabControlDebug
        '
        Me.TabControlDebug.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControlDebug.Controls.Add(Me.TabPageDebugMarkup)
        Me.TabControlDebug.Controls.Add(Me.TabPageDebugRawRTF)
        Me.TabControlDebug.Controls.Add(Me.TabPageDebugGeneratedRTF)
        Me.TabControlDebug.Controls.Add(Me.TabPageDebugPlainText)
        Me.TabControlDebug.HotTrack = True
        Me.TabControlDebug.ItemSize = New System.Drawing.Size(91, 24)
        Me.TabControlDebug.Location = New System.Drawing.Point(23, 60)
        Me.TabControlDebug.Name = "TabControlDebug"
        Me.TabControlDebug.SelectedIndex = 0
        Me.TabControlDebug.Size = New System.Drawing.Size(996, 293)
        Me.TabControlDebug.TabIndex = 3
        '
        'TabPageDebugMarkup
        '
        Me.TabPageDebugMarkup.Controls.Add(Me.rtbMarkup)
        Me.TabPageDebugMarkup.Controls.Add(Me.Panel4)
        Me.TabPageDebugMarkup.Location = New System.Drawing.Point(4, 28)
        Me.TabPageDebugMarkup.Name = "TabPageDebugMarkup"
        Me.TabPageDebugMarkup.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageDebugMarkup.Size = New System.Drawing.Size(988, 261)
        Me.TabPageDebugMarkup.TabIndex = 0
        Me.TabPageDebugMarkup.Tag = "Raw Markup"
        Me.TabPageDebugMarkup.Text = "Raw Markup"
        Me.TabPageDebugMarkup.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.Control
        Me.Panel4.Controls.Add(Me.cmdStore)
    End Sub
End Class
