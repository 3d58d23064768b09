Partial Class frmEditor
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditor))
        Me.TabControlMain.Controls.Add(Me.tabImage)
        Me.TabControlMain.Controls.Add(Me.TabExporting)
        Me.TabControlMain.Controls.Add(Me.tabTime)
        Me.TabControlMain.Controls.Add(Me.tabMarkup)
        Me.TabControlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlMain.HotTrack = True
        Me.TabControlMain.ImageList = Me.ImageList1
        Me.TabControlMain.Location = New System.Drawing.Point(4, 4)
        Me.TabControlMain.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControlMain.Name = "TabControlMain"
        Me.TabControlMain.SelectedIndex = 0
        Me.TabControlMain.Size = New System.Drawing.Size(1044, 483)
        Me.TabControlMain.TabIndex = 34
        Me.TabControlMain.TabStop = False
        '
        'TabContent
        '
        Me.TabContent.Controls.Add(Me.PanelMainTextPadding)
        Me.TabContent.Controls.Add(Me.SplitterDesc)
        Me.TabContent.Controls.Add(Me.PanelDescMain)
        Me.TabContent.Controls.Add(Me.ToolStripFontbar)
        Me.TabContent.Location = New System.Drawing.Point(4, 29)
        Me.TabContent.Margin = New System.Windows.Forms.Padding(4)
        Me.TabContent.Name = "TabContent"
        Me.TabContent.Padding = New System.Windows.Forms.Padding(4)
        Me.TabContent.Size = New System.Drawing.Size(1036, 450)
        Me.TabContent.TabIndex = 0
        Me.TabContent.Text = "Content"
        Me.TabContent.UseVisualStyleBackColor = True
        '
        'PanelMainTextPadding
        '
        Me.PanelMainTextPadding.Controls.Add(Me.txtMain)
        Me.PanelMainTextPadding.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMainTextPadding.Location = New System.Drawing.Point(4, 32)
        Me.PanelMainTextPadding.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelMainTextPadding.Name = "PanelMainTextPadding"
        Me.PanelMainTextPadding.Padding = New System.Windows.Forms.Padding(4)
        Me.PanelMainTextPadding.Size = New System.Drawing.Size(1028, 322)
        Me.PanelMainTextPadding.TabIndex = 75
        '
        'txtMain
        '
        Me.txtMain.AccessibleDescription = "This is where you type the scene content"
        Me.txtMain.AccessibleName = "Scene Content"
        Me.txtMain.AutoWordSelection = True
        Me.txtMain.ContextMenuStrip = Me.ctxRC
        Me.txtMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMain.EnableAutoDragDrop = True
        Me.txtMain.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMain.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMain.HideSelection = False
        Me.txtMain.Location = New System.Drawing.Point(4, 4)
        Me.txtMain.Margin = New System.Windows.Forms.Padding(8, 4, 8, 4)
        Me.txtMain.Name = "txtMain"
        Me.txtMain.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtMain.Size = New System.Drawing.Size(1020, 314)
        Me.txtMain.TabIndex = 0
        Me.txtMain.Text = ""
        '
        'SplitterDesc
        '
        Me.SplitterDesc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitterDesc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SplitterDesc.Location = New System.Drawing.Point(4, 354)
        Me.SplitterDesc.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitterDesc.MinimumSize = New System.Drawing.Size(4, 8)
        Me.SplitterDesc.MinSize = 10
        Me.SplitterDesc.Name = "SplitterDesc"
        Me.SplitterDesc.Size = New System.Drawing.Size(1028, 8)
        Me.SplitterDesc.TabIndex = 76
        Me.SplitterDesc.TabStop = False
        '
        'PanelDescMain
        '
        Me.PanelDescMain.Controls.Add(Me.txtDesc)
        Me.PanelDescMain.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDescMain.Location = New System.Drawing.Point(4, 362)
        Me.PanelDescMain.Name = "PanelDescMain"
        Me.PanelDescMain.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelDescMain.Size = New System.Drawing.Size(1028, 84)
        Me.PanelDescMain.TabIndex = 101
        '
        'ToolStripFontbar
        '
        Me.ToolStripFontbar.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.ToolStripFontbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbCopy, Me.tsbCut, Me.tsbPaste, Me.ToolStripSeparator20, Me.tsbBold, Me.tsbItalic, Me.tsbUnderline, Me.tssStrikeThru, Me.tssClearSelectedFormatting, Me.cmdComment, Me.ToolStripSeparator10, Me.tsbReadAloud, Me.tsbStopReading, Me.tsbSetupSpeech, Me.ToolStripSeparator12, Me.tsmHighlight, Me.ToolStripSeparator19, Me.tsbLeftAlign, Me.tsbAlignCentre, Me.tsbAlignRight, Me.ToolStripSeparator21, Me.tsbPrevError, Me.tsbNextError, Me.tsbInsertImage})
        Me.ToolStripFontbar.Location = New System.Drawing.Point(4, 4)
        Me.ToolStripFontbar.Name = "ToolStripFontbar"
        Me.ToolStripFontbar.Size = New System.Drawing.Size(1028, 28)
        Me.ToolStripFontbar.TabIndex = 74
        Me.ToolStripFontbar.Text = "ToolStrip1"
        '
        'tsbCopy
        '
        Me.tsbCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbCopy.Image = CType(resources.GetObject("tsbCopy.Image"), System.Drawing.Image)
        Me.tsbCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCopy.Name = "tsbCopy"
        Me.tsbCopy.Size = New System.Drawing.Size(45, 25)
        Me.tsbCopy.Text = "Copy"
        Me.tsbCopy.ToolTipText = "(Ctrl+C) Copy"
        '
        'tsbCut
        '
        Me.tsbCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbCut.Image = CType(resources.GetObject("tsbCut.Image"), System.Drawing.Image)
        Me.tsbCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCut.Name = "tsbCut"
        Me.tsbCut.Size = New System.Drawing.Size(35, 25)
        Me.tsbCut.Text = "Cut"
        Me.tsbCut.ToolTipText = "(Ctrl+X) Cut"
        '
        'tsbPaste
        '
        Me.tsbPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbPaste.Image = CType(resources.GetObject("tsbPaste.Image"), System.Drawing.Image)
        Me.tsbPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPaste.Name = "tsbPaste"
        Me.tsbPaste.Size = New System.Drawing.Size(46, 25)
        Me.tsbPaste.Text = "Paste"
        Me.tsbPaste.ToolTipText = "(Ctrl+V) Paste"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 28)
        '
        'tsbBold
        '
        Me.tsbBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbBold.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.tsbBold.Image = CType(resources.GetObject("tsbBold.Image"), System.Drawing.Image)
        Me.tsbBold.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBold.Name = "tsbBold"
        Me.tsbBold.Size = New System.Drawing.Size(24, 25)
        Me.tsbBold.Text = "B"
        Me.tsbBold.ToolTipText = "(Ctrl+B) Bold"
        '
        'tsbItalic
        '
        Me.tsbItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbItalic.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Italic)
        Me.tsbItalic.Image = CType(resources.GetObject("tsbItalic.Image"), System.Drawing.Image)
        Me.tsbItalic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbItalic.Name = "tsbItalic"
        Me.tsbItalic.Size = New System.Drawing.Size(23, 25)
        Me.tsbItalic.Text = "I"
        Me.tsbItalic.ToolTipText = "(Ctrl+I) Italics"
        '
        'tsbUnderline
        '
        Me.tsbUnderline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbUnderline.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Underline)
        Me.tsbUnderline.Image = CType(resources.GetObject("tsbUnderline.Image"), System.Drawing.Image)
        Me.tsbUnderline.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUnderline.Name = "tsbUnderline"
        Me.tsbUnderline.Size = New System.Drawing.Size(25, 25)
        Me.tsbUnderline.Text = "U"
        Me.tsbUnderline.ToolTipText = "(Ctrl+U) Underline"
        '
        'tssStrikeThru
        '
        Me.tssStrikeThru.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tssStrikeThru.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Strikeout)
        Me.tssStrikeThru.Image = CType(resources.GetObject("tssStrikeThru.Image"), System.Drawing.Image)
        Me.tssStrikeThru.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssStrikeThru.Name = "tssStrikeThru"
        Me.tssStrikeThru.Size = New System.Drawing.Size(23, 25)
        Me.tssStrikeThru.Text = "S"
        Me.tssStrikeThru.ToolTipText = "Strikethrough"
        '
        'tssClearSelectedFormatting
        '
        Me.tssClearSelectedFormatting.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tssClearSelectedFormatting.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.tssClearSelectedFormatting.ForeColor = System.Drawing.Color.DarkRed
        Me.tssClearSelectedFormatting.Image = CType(resources.GetObject("tssClearSelectedFormatting.Image"), System.Drawing.Image)
        Me.tssClearSelectedFormatting.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssClearSelectedFormatting.Name = "tssClearSelectedFormatting"
        Me.tssClearSelectedFormatting.Size = New System.Drawing.Size(23, 25)
        Me.tssClearSelectedFormatting.Text = "P"
        Me.tssClearSelectedFormatting.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.tssClearSelectedFormatting.ToolTipText = "(Ctrl+P) Convert selection to plain text"
        '
        'cmdComment
        '
        Me.cmdComment.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cmdComment.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cmdComment.Image = CType(resources.GetObject("cmdComment.Image"), System.Drawing.Image)
        Me.cmdComment.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdComment.Name = "cmdComment"
        Me.cmdComment.Size = New System.Drawing.Size(27, 25)
        Me.cmdComment.Text = "/*"
        Me.cmdComment.ToolTipText = "Convert selection to a comment. Comments are not included in your wordcount."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 28)
        '
        'tsbReadAloud
        '
        Me.tsbReadAloud.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbReadAloud.Image = My.Resources.Resources.yR_Play_32
        Me.tsbReadAloud.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReadAloud.Name = "tsbReadAloud"
        Me.tsbReadAloud.Size = New System.Drawing.Size(23, 25)
        Me.tsbReadAloud.Text = "S"
        Me.tsbReadAloud.ToolTipText = "Read scene aloud, either selection or from cursor onwards"
        '
        'tsbStopReading
        '
        Me.tsbStopReading.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbStopReading.Image = My.Resources.Resources.yR_Stop_32
        Me.tsbStopReading.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStopReading.Name = "tsbStopReading"
        Me.tsbStopReading.Size = New System.Drawing.Size(23, 25)
        Me.tsbStopReading.Text = "S"
        Me.tsbStopReading.ToolTipText = "Stop reading"
        Me.tsbStopReading.Visible = False
        '
        'tsbSetupSpeech
        '
        Me.tsbSetupSpeech.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSetupSpeech.Image = My.Resources.Resources.yR_Settings_32
        Me.tsbSetupSpeech.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSetupSpeech.Name = "tsbSetupSpeech"
        Me.tsbSetupSpeech.Size = New System.Drawing.Size(23, 25)
        Me.tsbSetupSpeech.Text = "S"
        Me.tsbSetupSpeech.ToolTipText = "Speech engine settings"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 28)
        '
        'tsmHighlight
        '
        Me.tsmHighlight.BackColor = System.Drawing.Color.Transparent
        Me.tsmHighlight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsmHighlight.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator13, Me.ClearSelectedHighlightToolStripMenuItem1})
        Me.tsmHighlight.Image = My.Resources.Resources.YW_Highlight_16
        Me.tsmHighlight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmHighlight.Name = "tsmHighlight"
        Me.tsmHighlight.Size = New System.Drawing.Size(29, 25)
        Me.tsmHighlight.Text = "ToolStripDropDownButton1"
        Me.tsmHighlight.ToolTipText = "Highlight Text"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(217, 6)
        '
        'ClearSelectedHighlightToolStripMenuItem1
        '
        Me.ClearSelectedHighlightToolStripMenuItem1.Name = "ClearSelectedHighlightToolStripMenuItem1"
        Me.ClearSelectedHighlightToolStripMenuItem1.Size = New System.Drawing.Size(220, 24)
        Me.ClearSelectedHighlightToolStripMenuItem1.Text = "Clear selected highlight"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 28)
        '
        'tsbLeftAlign
        '
        Me.tsbLeftAlign.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbLeftAlign.Image = CType(resources.GetObject("tsbLeftAlign.Image"), System.Drawing.Image)
        Me.tsbLeftAlign.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLeftAlign.Name = "tsbLeftAlign"
        Me.tsbLeftAlign.Size = New System.Drawing.Size(23, 25)
        Me.tsbLeftAlign.Text = "L"
        Me.tsbLeftAlign.ToolTipText = "Align Left"
        '
        'tsbAlignCentre
        '
        Me.tsbAlignCentre.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbAlignCentre.Image = CType(resources.GetObject("tsbAlignCentre.Image"), System.Drawing.Image)
        Me.tsbAlignCentre.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAlignCentre.Name = "tsbAlignCentre"
        Me.tsbAlignCentre.Size = New System.Drawing.Size(23, 25)
        Me.tsbAlignCentre.Text = "C"
        Me.tsbAlignCentre.ToolTipText = "Align Centre"
        '
        'tsbAlignRight
        '
        Me.tsbAlignRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbAlignRight.Image = CType(resources.GetObject("tsbAlignRight.Image"), System.Drawing.Image)
        Me.tsbAlignRight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAlignRight.Name = "tsbAlignRight"
        Me.tsbAlignRight.Size = New System.Drawing.Size(23, 25)
        Me.tsbAlignRight.Text = "R"
        Me.tsbAlignRight.ToolTipText = "Align Right"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(6, 28)
        '
        'tsbPrevError
        '
        Me.tsbPrevError.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbPrevError.ForeColor = System.Drawing.Color.OrangeRed
        Me.tsbPrevError.Image = CType(resources.GetObject("tsbPrevError.Image"), System.Drawing.Image)
        Me.tsbPrevError.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrevError.Name = "tsbPrevError"
        Me.tsbPrevError.Size = New System.Drawing.Size(42, 25)
        Me.tsbPrevError.Text = "< Sp"
        Me.tsbPrevError.ToolTipText = "Previous Spelling Error"
        '
        'tsbNextError
        '
        Me.tsbNextError.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbNextError.ForeColor = System.Drawing.Color.OrangeRed
        Me.tsbNextError.Image = CType(resources.GetObject("tsbNextError.Image"), System.Drawing.Image)
        Me.tsbNextError.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNextError.Name = "tsbNextError"
        Me.tsbNextError.Size = New System.Drawing.Size(42, 25)
        Me.tsbNextError.Text = "Sp >"
        Me.tsbNextError.ToolTipText = "Next spelling error"
        '
        'tsbInsertImage
        '
        Me.tsbInsertImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbInsertImage.Image = CType(resources.GetObject("tsbInsertImage.Image"), System.Drawing.Image)
        Me.tsbInsertImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInsertImage.Name = "tsbInsertImage"
        Me.tsbInsertImage.Size = New System.Drawing.Size(56, 25)
        Me.tsbInsertImage.Text = "<img>"
        Me.tsbInsertImage.ToolTipText = "Insert HTML code for an image. (The image must be in the Export folder, and case " &
    "is sensitive)"
        '
        'TabDetails
        '
        Me.TabDetails.Controls.Add(Me.PanelDescAlt)
        Me.TabDetails.Controls.Add(Me.GroupBox1)
        Me.TabDetails.Controls.Add(Me.TableLayoutPanel3)
        Me.TabDetails.Controls.Add(Me.GroupBox4)
        Me.TabDetails.Controls.Add(Me.GroupBox3)
        Me.TabDetails.Controls.Add(Me.GroupBox2)
        Me.TabDetails.Location = New System.Drawing.Point(4, 23)
        Me.TabDetails.Margin = New System.Windows.Forms.Padding(4)
        Me.TabDetails.Name = "TabDetails"
        Me.TabDetails.Padding = New System.Windows.Forms.Padding(4)
        Me.TabDetails.Size = New System.Drawing.Size(1036, 456)
        Me.TabDetails.TabIndex = 2
        Me.TabDetails.Text = "Details"
        Me.TabDetails.UseVisualStyleBackColor = True
        '
        'PanelDescAlt
        '
        Me.PanelDescAlt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelDescAlt.Location = New System.Drawing.Point(21, 290)
        Me.PanelDescAlt.Name = "PanelDescAlt"
        Me.PanelDescAlt.Size = New System.Drawing.Size(994, 123)
        Me.PanelDescAlt.TabIndex = 86
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbField0)
        Me.GroupBox1.Controls.Add(Me.lblField2)
        Me.GroupBox1.Controls.Add(Me.cmbField2)
        Me.GroupBox1.Controls.Add(Me.lblField3)
        Me.GroupBox1.Controls.Add(Me.lblField1)
        Me.GroupBox1.Controls.Add(Me.cmbField1)
        Me.GroupBox1.Controls.Add(Me.cmbField3)
        Me.GroupBox1.Controls.Add(Me.lblField0)
        Me.GroupBox1.Location = New System.Drawing.Point(21, 105)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(289, 172)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ratings"
        '
        'cmbField0
        '
        Me.cmbField0.BackColor = System.Drawing.SystemColors.Window
        Me.cmbField0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbField0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbField0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField0.Location = New System.Drawing.Point(154, 23)
        Me.cmbField0.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbField0.Name = "cmbField0"
        Me.cmbField0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbField0.Size = New System.Drawing.Size(110, 28)
        Me.cmbField0.TabIndex = 8
        Me.cmbField0.Tag = "1"
        '
        'lblField2
        '
        Me.lblField2.BackColor = System.Drawing.Color.Transparent
        Me.lblField2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblField2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblField2.Location = New System.Drawing.Point(3, 96)
        Me.lblField2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblField2.Name = "lblField2"
        Me.lblField2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblField2.Size = New System.Drawing.Size(134, 21)
        Me.lblField2.TabIndex = 11
        Me.lblField2.Text = "Field"
        Me.lblField2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbField2
        '
        Me.cmbField2.BackColor = System.Drawing.SystemColors.Window
        Me.cmbField2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbField2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbField2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField2.Location = New System.Drawing.Point(154, 93)
        Me.cmbField2.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbField2.Name = "cmbField2"
        Me.cmbField2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbField2.Size = New System.Drawing.Size(110, 28)
        Me.cmbField2.TabIndex = 12
        Me.cmbField2.Tag = "2"
        '
        'lblField3
        '
        Me.lblField3.BackColor = System.Drawing.Color.Transparent
        Me.lblField3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblField3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblField3.Location = New System.Drawing.Point(3, 133)
        Me.lblField3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblField3.Name = "lblField3"
        Me.lblField3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblField3.Size = New System.Drawing.Size(134, 21)
        Me.lblField3.TabIndex = 13
        Me.lblField3.Text = "Field"
        Me.lblField3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblField1
        '
        Me.lblField1.BackColor = System.Drawing.Color.Transparent
        Me.lblField1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblField1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblField1.Location = New System.Drawing.Point(17, 60)
        Me.lblField1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblField1.Name = "lblField1"
        Me.lblField1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblField1.Size = New System.Drawing.Size(120, 21)
        Me.lblField1.TabIndex = 9
        Me.lblField1.Text = "Field"
        Me.lblField1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbField1
        '
        Me.cmbField1.BackColor = System.Drawing.SystemColors.Window
        Me.cmbField1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbField1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbField1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField1.Location = New System.Drawing.Point(154, 57)
        Me.cmbField1.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbField1.Name = "cmbField1"
        Me.cmbField1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbField1.Size = New System.Drawing.Size(110, 28)
        Me.cmbField1.TabIndex = 10
        Me.cmbField1.Tag = "3"
        '
        'cmbField3
        '
        Me.cmbField3.BackColor = System.Drawing.SystemColors.Window
        Me.cmbField3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbField3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbField3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField3.Location = New System.Drawing.Point(154, 127)
        Me.cmbField3.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbField3.Name = "cmbField3"
        Me.cmbField3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbField3.Size = New System.Drawing.Size(110, 28)
        Me.cmbField3.TabIndex = 14
        Me.cmbField3.Tag = "4"
        '
        'lblField0
        '
        Me.lblField0.BackColor = System.Drawing.Color.Transparent
        Me.lblField0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblField0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblField0.Location = New System.Drawing.Point(17, 26)
        Me.lblField0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblField0.Name = "lblField0"
        Me.lblField0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblField0.Size = New System.Drawing.Size(120, 21)
        Me.lblField0.TabIndex = 7
        Me.lblField0.Text = "Field"
        Me.lblField0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.lblGoal, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.txtOutcome, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.txtConflict, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.txtGoal, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lblConflict, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.lblOutcome, 0, 2)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(21, 8)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 3
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.34!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(994, 89)
        Me.TableLayoutPanel3.TabIndex = 85
        '
        'txtOutcome
        '
        Me.txtOutcome.AcceptsReturn = True
        Me.txtOutcome.BackColor = System.Drawing.SystemColors.Window
        Me.txtOutcome.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOutcome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOutcome.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOutcome.Location = New System.Drawing.Point(155, 62)
        Me.txtOutcome.Margin = New System.Windows.Forms.Padding(4)
        Me.txtOutcome.MaxLength = 0
        Me.txtOutcome.Name = "txtOutcome"
        Me.txtOutcome.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOutcome.Size = New System.Drawing.Size(835, 27)
        Me.txtOutcome.TabIndex = 21
        Me.txtOutcome.Text = "This is a test"
        '
        'txtConflict
        '
        Me.txtConflict.AcceptsReturn = True
        Me.txtConflict.BackColor = System.Drawing.SystemColors.Window
        Me.txtConflict.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtConflict.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtConflict.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtConflict.Location = New System.Drawing.Point(155, 31)
        Me.txtConflict.Margin = New System.Windows.Forms.Padding(4, 2, 4, 4)
        Me.txtConflict.MaxLength = 0
        Me.txtConflict.Name = "txtConflict"
        Me.txtConflict.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtConflict.Size = New System.Drawing.Size(835, 27)
        Me.txtConflict.TabIndex = 20
        Me.txtConflict.Text = "This is a test"
        '
        'txtGoal
        '
        Me.txtGoal.AcceptsReturn = True
        Me.txtGoal.BackColor = System.Drawing.SystemColors.Window
        Me.txtGoal.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtGoal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGoal.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtGoal.Location = New System.Drawing.Point(155, 2)
        Me.txtGoal.Margin = New System.Windows.Forms.Padding(4, 2, 4, 4)
        Me.txtGoal.MaxLength = 0
        Me.txtGoal.Name = "txtGoal"
        Me.txtGoal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGoal.Size = New System.Drawing.Size(835, 27)
        Me.txtGoal.TabIndex = 19
        Me.txtGoal.Text = "This is a test"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.optSubplot)
        Me.GroupBox4.Controls.Add(Me.optPlot)
        Me.GroupBox4.Location = New System.Drawing.Point(656, 105)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Size = New System.Drawing.Size(334, 62)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Importance"
        '
        'optSubplot
        '
        Me.optSubplot.AccessibleName = "Subplot"
        Me.optSubplot.Location = New System.Drawing.Point(176, 26)
        Me.optSubplot.Margin = New System.Windows.Forms.Padding(4)
        Me.optSubplot.Name = "optSubplot"
        Me.optSubplot.Size = New System.Drawing.Size(128, 24)
        Me.optSubplot.TabIndex = 5
        Me.optSubplot.Text = "Subplot"
        Me.optSubplot.UseVisualStyleBackColor = True
        '
        'optPlot
        '
        Me.optPlot.AccessibleName = "Plot"
        Me.optPlot.Checked = True
        Me.optPlot.Location = New System.Drawing.Point(21, 28)
        Me.optPlot.Margin = New System.Windows.Forms.Padding(4)
        Me.optPlot.Name = "optPlot"
        Me.optPlot.Size = New System.Drawing.Size(128, 24)
        Me.optPlot.TabIndex = 4
        Me.optPlot.TabStop = True
        Me.optPlot.Text = "Plot"
        Me.optPlot.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.optReaction)
        Me.GroupBox3.Controls.Add(Me.optAction)
        Me.GroupBox3.Location = New System.Drawing.Point(329, 105)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Size = New System.Drawing.Size(319, 61)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Type of scene"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblStatus)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.cmbStatus)
        Me.GroupBox2.Controls.Add(Me.txtTags)
        Me.GroupBox2.Location = New System.Drawing.Point(329, 183)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(657, 94)
        Me.GroupBox2.TabIndex = 26
        Me.GroupBox2.TabStop = False
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStatus.Location = New System.Drawing.Point(58, 57)
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStatus.Size = New System.Drawing.Size(76, 28)
        Me.lblStatus.TabIndex = 17
        Me.lblStatus.Text = "Status:"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(46, 19)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(87, 28)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "Tags:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbStatus
        '
        Me.cmbStatus.BackColor = System.Drawing.SystemColors.Window
        Me.cmbStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStatus.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbStatus.Location = New System.Drawing.Point(153, 56)
        Me.cmbStatus.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.Size = New System.Drawing.Size(147, 28)
        Me.cmbStatus.TabIndex = 18
        '
        'TabCharacters
        '
        Me.TabCharacters.Controls.Add(Me.Label5)
        Me.TabCharacters.Controls.Add(Me.cmbViewpoint)
        Me.TabCharacters.Controls.Add(Me.cmdEditChar)
        Me.TabCharacters.Controls.Add(Me.TableLayoutPanel5)
        Me.TabCharacters.Controls.Add(Me.Label7)
        Me.TabCharacters.Controls.Add(Me.Label6)
        Me.TabCharacters.Controls.Add(Me.lblSelectedCharTitle)
        Me.TabCharacters.Controls.Add(Me.lblSelectedCharFullName)
        Me.TabCharacters.Controls.Add(Me.lblSelectedCharID)
        Me.TabCharacters.Controls.Add(Me.TableLayoutPanel4)
        Me.TabCharacters.Location = New System.Drawing.Point(4, 23)
        Me.TabCharacters.Margin = New System.Windows.Forms.Padding(4)
        Me.TabCharacters.Name = "TabCharacters"
        Me.TabCharacters.Padding = New System.Windows.Forms.Padding(4)
        Me.TabCharacters.Size = New System.Drawing.Size(1036, 456)
        Me.TabCharacters.TabIndex = 1
        Me.TabCharacters.Text = "Characters"
        Me.TabCharacters.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.Location = New System.Drawing.Point(17, 404)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(139, 20)
        Me.Label5.TabIndex = 51
        Me.Label5.Text = "Viewpoint:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.txtCharNotes, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.txtCharDesc, 0, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(9, 214)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(1016, 171)
        Me.TableLayoutPanel5.TabIndex = 62
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.Location = New System.Drawing.Point(530, 177)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(122, 28)
        Me.Label7.TabIndex = 61
        Me.Label7.Text = "Full name:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.Location = New System.Drawing.Point(22, 177)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(149, 28)
        Me.Label6.TabIndex = 61
        Me.Label6.Text = "Short name:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSelectedCharTitle
        '
        Me.lblSelectedCharTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSelectedCharTitle.Location = New System.Drawing.Point(176, 177)
        Me.lblSelectedCharTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSelectedCharTitle.Name = "lblSelectedCharTitle"
        Me.lblSelectedCharTitle.Size = New System.Drawing.Size(211, 28)
        Me.lblSelectedCharTitle.TabIndex = 59
        Me.lblSelectedCharTitle.Text = "-"
        '
        'lblSelectedCharFullName
        '
        Me.lblSelectedCharFullName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSelectedCharFullName.Location = New System.Drawing.Point(660, 177)
        Me.lblSelectedCharFullName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSelectedCharFullName.Name = "lblSelectedCharFullName"
        Me.lblSelectedCharFullName.Size = New System.Drawing.Size(277, 28)
        Me.lblSelectedCharFullName.TabIndex = 58
        Me.lblSelectedCharFullName.Text = "-"
        '
        'lblSelectedCharID
        '
        Me.lblSelectedCharID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSelectedCharID.BackColor = System.Drawing.Color.White
        Me.lblSelectedCharID.Location = New System.Drawing.Point(420, 178)
        Me.lblSelectedCharID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSelectedCharID.Name = "lblSelectedCharID"
        Me.lblSelectedCharID.Size = New System.Drawing.Size(15, 20)
        Me.lblSelectedCharID.TabIndex = 58
        Me.lblSelectedCharID.Text = "-"
        Me.lblSelectedCharID.Visible = False
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.ListCharUsed, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.ListCharAll, 1, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(9, 8)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.Padding = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(1016, 165)
        Me.TableLayoutPanel4.TabIndex = 33
        '
        'ListCharUsed
        '
        Me.ListCharUsed.AccessibleName = "Character List"
        Me.ListCharUsed.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.ListCharUsed.AllowDrop = True
        Me.ListCharUsed.ContextMenuStrip = Me.ctxListsRC
        Me.ListCharUsed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListCharUsed.FocusedItem = Nothing
        Me.ListCharUsed.FocusedRow = Nothing
        Me.ListCharUsed.FocusFrameColor = System.Drawing.SystemColors.GrayText
        Me.ListCharUsed.HighlightBG = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.ListCharUsed.HighlightFG = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.ListCharUsed.IconResource = Nothing
        Me.ListCharUsed.Location = New System.Drawing.Point(7, 7)
        Me.ListCharUsed.Name = "ListCharUsed"
        Me.ListCharUsed.RowPadding = 2.0!
        Me.ListCharUsed.Size = New System.Drawing.Size(498, 91)
        Me.ListCharUsed.TabIndex = 0
        Me.ListCharUsed.UnfocusedRowBG = System.Drawing.SystemColors.InactiveCaption
        Me.ListCharUsed.UnfocusedRowFG = System.Drawing.SystemColors.InactiveCaptionText
        '
        'ListCharAll
        '
        Me.ListCharAll.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.ListCharAll.AllowDrop = True
        Me.ListCharAll.ContextMenuStrip = Me.ctxListsRC
        Me.ListCharAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListCharAll.FocusedItem = Nothing
        Me.ListCharAll.FocusedRow = Nothing
        Me.ListCharAll.FocusFrameColor = System.Drawing.SystemColors.GrayText
        Me.ListCharAll.HighlightBG = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.ListCharAll.HighlightFG = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.ListCharAll.IconResource = Nothing
        Me.ListCharAll.Location = New System.Drawing.Point(511, 7)
        Me.ListCharAll.Name = "ListCharAll"
        Me.ListCharAll.RowPadding = 2.0!
        Me.ListCharAll.Size = New System.Drawing.Size(498, 91)
        Me.ListCharAll.TabIndex = 1
        Me.ListCharAll.UnfocusedRowBG = System.Drawing.SystemColors.InactiveCaption
        Me.ListCharAll.UnfocusedRowFG = System.Drawing.SystemColors.InactiveCaptionText
        '
        'TabLocations
        '
        Me.TabLocations.Controls.Add(Me.TableLayoutPanel7)
        Me.TabLocations.Location = New System.Drawing.Point(4, 23)
        Me.TabLocations.Margin = New System.Windows.Forms.Padding(4)
        Me.TabLocations.Name = "TabLocations"
        Me.TabLocations.Padding = New System.Windows.Forms.Padding(4)
        Me.TabLocations.Size = New System.Drawing.Size(1036, 456)
        Me.TabLocations.TabIndex = 5
        Me.TabLocations.Text = "Locations"
        Me.TabLocations.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 2
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.ListLocUsed, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.ListLocAll, 1, 0)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel7.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 1
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(1028, 448)
        Me.TableLayoutPanel7.TabIndex = 0
        '
        'ListLocUsed
        '
        Me.ListLocUsed.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.ListLocUsed.AllowDrop = True
    End Sub

End Class
