<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListRecords
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListRecords))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BottomToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.TopToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.RightToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.LeftToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.ContentPanel = New System.Windows.Forms.ToolStripContentPanel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SortToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.chkOnlyMajor = New System.Windows.Forms.CheckBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.tsbChar = New System.Windows.Forms.ToolStripButton()
        Me.tsbItems = New System.Windows.Forms.ToolStripButton()
        Me.tsbLocations = New System.Windows.Forms.ToolStripButton()
        Me.tsbSep = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsbEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsbDel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintList = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHelp = New System.Windows.Forms.ToolStripButton()
        Me.tsmTB = New System.Windows.Forms.ToolStripTextBox()
        Me.tsbFind = New System.Windows.Forms.ToolStripButton()
        Me.tsbClearFilter = New System.Windows.Forms.ToolStripButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.SJL = New LibLorbetoControls.CustomControls.SJList()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 250
        Me.ToolTip1.ReshowDelay = 100
        '
        'BottomToolStripPanel
        '
        Me.BottomToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.BottomToolStripPanel.Name = "BottomToolStripPanel"
        Me.BottomToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.BottomToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.BottomToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'TopToolStripPanel
        '
        Me.TopToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopToolStripPanel.Name = "TopToolStripPanel"
        Me.TopToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.TopToolStripPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.TopToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.TopToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'RightToolStripPanel
        '
        Me.RightToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.RightToolStripPanel.Name = "RightToolStripPanel"
        Me.RightToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.RightToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.RightToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'LeftToolStripPanel
        '
        Me.LeftToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftToolStripPanel.Name = "LeftToolStripPanel"
        Me.LeftToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.LeftToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.LeftToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'ContentPanel
        '
        Me.ContentPanel.Size = New System.Drawing.Size(628, 440)
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SortToolStripMenuItem, Me.ctxCopy, Me.ctxPaste})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(209, 82)
        '
        'SortToolStripMenuItem
        '
        Me.SortToolStripMenuItem.Name = "SortToolStripMenuItem"
        Me.SortToolStripMenuItem.Size = New System.Drawing.Size(208, 26)
        Me.SortToolStripMenuItem.Text = "Sort alphabetically"
        '
        'ctxCopy
        '
        Me.ctxCopy.Name = "ctxCopy"
        Me.ctxCopy.Size = New System.Drawing.Size(208, 26)
        Me.ctxCopy.Text = "Copy"
        '
        'ctxPaste
        '
        Me.ctxPaste.Name = "ctxPaste"
        Me.ctxPaste.Size = New System.Drawing.Size(208, 26)
        Me.ctxPaste.Text = "Paste to project"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(562, 7)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(86, 35)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'chkOnlyMajor
        '
        Me.chkOnlyMajor.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkOnlyMajor.AutoSize = True
        Me.chkOnlyMajor.BackColor = System.Drawing.SystemColors.Control
        Me.chkOnlyMajor.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOnlyMajor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOnlyMajor.Location = New System.Drawing.Point(223, 16)
        Me.chkOnlyMajor.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkOnlyMajor.Name = "chkOnlyMajor"
        Me.chkOnlyMajor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOnlyMajor.Size = New System.Drawing.Size(198, 23)
        Me.chkOnlyMajor.TabIndex = 3
        Me.chkOnlyMajor.Text = "Only show major characters"
        Me.chkOnlyMajor.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(9, 5)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(108, 37)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.ToolStrip2.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbChar, Me.tsbItems, Me.tsbLocations, Me.tsbSep, Me.tsbAdd, Me.tsbEdit, Me.tsbDel, Me.ToolStripSeparator4, Me.tsbPrintList, Me.ToolStripSeparator1, Me.tsbHelp, Me.tsmTB, Me.tsbFind, Me.tsbClearFilter})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.ToolStrip2.Size = New System.Drawing.Size(657, 39)
        Me.ToolStrip2.TabIndex = 2
        Me.ToolStrip2.TabStop = True
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'tsbChar
        '
        Me.tsbChar.AccessibleDescription = "Show Characters"
        Me.tsbChar.AccessibleName = "Characters"
        Me.tsbChar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbChar.Image = Global.yWriter7.My.Resources.Resources.New_BTN_Char
        Me.tsbChar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbChar.Name = "tsbChar"
        Me.tsbChar.Size = New System.Drawing.Size(36, 36)
        Me.tsbChar.Text = "Show Characters"
        Me.tsbChar.ToolTipText = "Characters"
        '
        'tsbItems
        '
        Me.tsbItems.AccessibleDescription = "Show Items"
        Me.tsbItems.AccessibleName = "Items"
        Me.tsbItems.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbItems.Image = Global.yWriter7.My.Resources.Resources.New_BTN_Item
        Me.tsbItems.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbItems.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbItems.Name = "tsbItems"
        Me.tsbItems.Size = New System.Drawing.Size(36, 36)
        Me.tsbItems.Text = "Show Items"
        Me.tsbItems.ToolTipText = "Items"
        '
        'tsbLocations
        '
        Me.tsbLocations.AccessibleDescription = "Show Locations"
        Me.tsbLocations.AccessibleName = "Locations"
        Me.tsbLocations.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLocations.Image = Global.yWriter7.My.Resources.Resources.New_BTN_Location
        Me.tsbLocations.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLocations.Name = "tsbLocations"
        Me.tsbLocations.Size = New System.Drawing.Size(36, 36)
        Me.tsbLocations.ToolTipText = "Locations"
        '
        'tsbSep
        '
        Me.tsbSep.AutoSize = False
        Me.tsbSep.Name = "tsbSep"
        Me.tsbSep.Size = New System.Drawing.Size(16, 39)
        '
        'tsbAdd
        '
        Me.tsbAdd.AccessibleDescription = "Add New"
        Me.tsbAdd.AccessibleName = "Add"
        Me.tsbAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAdd.Image = Global.yWriter7.My.Resources.Resources.RMP_Add
        Me.tsbAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAdd.Name = "tsbAdd"
        Me.tsbAdd.Size = New System.Drawing.Size(36, 36)
        Me.tsbAdd.Text = "Add"
        Me.tsbAdd.ToolTipText = "Add new"
        '
        'tsbEdit
        '
        Me.tsbEdit.AccessibleDescription = "Edit Selected"
        Me.tsbEdit.AccessibleName = "Edit"
        Me.tsbEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEdit.Image = Global.yWriter7.My.Resources.Resources.RMP_Edit
        Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.Size = New System.Drawing.Size(36, 36)
        Me.tsbEdit.Text = "Edit Selected"
        Me.tsbEdit.ToolTipText = "Edit selected"
        '
        'tsbDel
        '
        Me.tsbDel.AccessibleDescription = "Delete selected"
        Me.tsbDel.AccessibleName = "Delete"
        Me.tsbDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDel.Image = Global.yWriter7.My.Resources.Resources.RMP_Del
        Me.tsbDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDel.Name = "tsbDel"
        Me.tsbDel.Size = New System.Drawing.Size(36, 36)
        Me.tsbDel.Text = "Delete selected"
        Me.tsbDel.ToolTipText = "Delete selected"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.AutoSize = False
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(16, 39)
        '
        'tsbPrintList
        '
        Me.tsbPrintList.AccessibleDescription = "Print List"
        Me.tsbPrintList.AccessibleName = "Print"
        Me.tsbPrintList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintList.Image = Global.yWriter7.My.Resources.Resources.yMail_Print
        Me.tsbPrintList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintList.Name = "tsbPrintList"
        Me.tsbPrintList.Size = New System.Drawing.Size(36, 36)
        Me.tsbPrintList.Text = "Print List"
        Me.tsbPrintList.ToolTipText = "Print list"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.AutoSize = False
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(10, 39)
        '
        'tsbHelp
        '
        Me.tsbHelp.AccessibleDescription = "Help"
        Me.tsbHelp.AccessibleName = "Help"
        Me.tsbHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHelp.Image = Global.yWriter7.My.Resources.Resources.RMP_Help
        Me.tsbHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHelp.Name = "tsbHelp"
        Me.tsbHelp.Size = New System.Drawing.Size(36, 36)
        Me.tsbHelp.Text = "Help"
        '
        'tsmTB
        '
        Me.tsmTB.AccessibleDescription = "Enter your search term here"
        Me.tsmTB.AccessibleName = "Find"
        Me.tsmTB.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsmTB.Name = "tsmTB"
        Me.tsmTB.Size = New System.Drawing.Size(100, 39)
        '
        'tsbFind
        '
        Me.tsbFind.AccessibleDescription = "Click Find to filter the list"
        Me.tsbFind.AccessibleName = "Find"
        Me.tsbFind.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbFind.Image = CType(resources.GetObject("tsbFind.Image"), System.Drawing.Image)
        Me.tsbFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFind.Name = "tsbFind"
        Me.tsbFind.Size = New System.Drawing.Size(39, 36)
        Me.tsbFind.Text = "Find"
        '
        'tsbClearFilter
        '
        Me.tsbClearFilter.AccessibleDescription = "Clear the Find entry field"
        Me.tsbClearFilter.AccessibleName = "Clear Find"
        Me.tsbClearFilter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbClearFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClearFilter.Name = "tsbClearFilter"
        Me.tsbClearFilter.Size = New System.Drawing.Size(23, 36)
        Me.tsbClearFilter.Text = "X"
        Me.tsbClearFilter.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.tsbClearFilter.ToolTipText = "Clear the find entry field"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmdCancel)
        Me.Panel2.Controls.Add(Me.cmdOK)
        Me.Panel2.Controls.Add(Me.chkOnlyMajor)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 402)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(657, 49)
        Me.Panel2.TabIndex = 15
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.SJL)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 39)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(9, 10, 9, 10)
        Me.Panel3.Size = New System.Drawing.Size(657, 363)
        Me.Panel3.TabIndex = 16
        '
        'SJL
        '
        Me.SJL.AllowDrop = True
        Me.SJL.ContextMenuStrip = Me.ContextMenuStrip1
        Me.SJL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SJL.FocusFrameColor = System.Drawing.SystemColors.GrayText
        Me.SJL.HighlightBG = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SJL.HighlightFG = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.SJL.IconResource = Nothing
        Me.SJL.Location = New System.Drawing.Point(9, 10)
        Me.SJL.Name = "SJL"
        Me.SJL.Size = New System.Drawing.Size(639, 343)
        Me.SJL.TabIndex = 1
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 451)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 21, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(657, 26)
        Me.StatusStrip1.TabIndex = 17
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssStatus
        '
        Me.tssStatus.Name = "tssStatus"
        Me.tssStatus.Size = New System.Drawing.Size(22, 21)
        Me.tssStatus.Text = "   "
        '
        'frmListRecords
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(657, 477)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(2, 21)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MinimumSize = New System.Drawing.Size(673, 420)
        Me.Name = "frmListRecords"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Items"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrintList As System.Windows.Forms.ToolStripButton
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents chkOnlyMajor As System.Windows.Forms.CheckBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents BottomToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents TopToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents RightToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents LeftToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents ContentPanel As System.Windows.Forms.ToolStripContentPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents tsbLocations As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbChar As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbItems As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsbHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SortToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmTB As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsbFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbClearFilter As System.Windows.Forms.ToolStripButton
    Friend WithEvents ctxCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SJL As LibLorbetoControls.CustomControls.SJList
#End Region
End Class
