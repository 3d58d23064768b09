<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditVar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ListVar = New System.Windows.Forms.ListBox()
        Me.ctxList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtVariable = New System.Windows.Forms.TextBox()
        Me.cmdAddUpdate = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOkay = New System.Windows.Forms.Button()
        Me.txtValue = New System.Windows.Forms.RichTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkConditional = New System.Windows.Forms.CheckBox()
        Me.cmbCond = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtExportTagFilter = New System.Windows.Forms.TextBox()
        Me.ctxExportTags = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmdBulkAdd = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdTagHelp = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.ListSwitches = New System.Windows.Forms.ListView()
        Me.colTag = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSwitchTo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmbVar = New System.Windows.Forms.ComboBox()
        Me.cmbTags = New System.Windows.Forms.ComboBox()
        Me.cmdAddSwitch = New System.Windows.Forms.Button()
        Me.cmdRemoveSwitch = New System.Windows.Forms.Button()
        Me.ctxList.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListVar
        '
        Me.ListVar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListVar.ContextMenuStrip = Me.ctxList
        Me.ListVar.FormattingEnabled = True
        Me.ListVar.ItemHeight = 16
        Me.ListVar.Location = New System.Drawing.Point(12, 59)
        Me.ListVar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListVar.Name = "ListVar"
        Me.ListVar.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListVar.Size = New System.Drawing.Size(181, 372)
        Me.ListVar.TabIndex = 1
        '
        'ctxList
        '
        Me.ctxList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem})
        Me.ctxList.Name = "ctxList"
        Me.ctxList.Size = New System.Drawing.Size(127, 56)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(126, 26)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(126, 26)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(220, 409)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 22)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Variable Name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtVariable
        '
        Me.txtVariable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVariable.Location = New System.Drawing.Point(364, 406)
        Me.txtVariable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtVariable.Name = "txtVariable"
        Me.txtVariable.Size = New System.Drawing.Size(205, 25)
        Me.txtVariable.TabIndex = 0
        '
        'cmdAddUpdate
        '
        Me.cmdAddUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddUpdate.Location = New System.Drawing.Point(598, 404)
        Me.cmdAddUpdate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAddUpdate.Name = "cmdAddUpdate"
        Me.cmdAddUpdate.Size = New System.Drawing.Size(132, 27)
        Me.cmdAddUpdate.TabIndex = 4
        Me.cmdAddUpdate.Text = "Add / Update"
        Me.cmdAddUpdate.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.Location = New System.Drawing.Point(135, 470)
        Me.cmdDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(105, 50)
        Me.cmdDelete.TabIndex = 5
        Me.cmdDelete.Text = "Delete Selected"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(14, 471)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(84, 48)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOkay
        '
        Me.cmdOkay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOkay.Location = New System.Drawing.Point(641, 472)
        Me.cmdOkay.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdOkay.Name = "cmdOkay"
        Me.cmdOkay.Size = New System.Drawing.Size(84, 48)
        Me.cmdOkay.TabIndex = 5
        Me.cmdOkay.Text = "Ok"
        Me.cmdOkay.UseVisualStyleBackColor = True
        '
        'txtValue
        '
        Me.txtValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtValue.Location = New System.Drawing.Point(3, 3)
        Me.txtValue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(507, 292)
        Me.txtValue.TabIndex = 1
        Me.txtValue.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtValue, "If you set up Switchables, this value is the default")
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(43, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 22)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Condition:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkConditional
        '
        Me.chkConditional.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkConditional.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkConditional.Location = New System.Drawing.Point(162, 21)
        Me.chkConditional.Margin = New System.Windows.Forms.Padding(4)
        Me.chkConditional.Name = "chkConditional"
        Me.chkConditional.Size = New System.Drawing.Size(167, 23)
        Me.chkConditional.TabIndex = 2
        Me.chkConditional.Text = "Conditional"
        Me.chkConditional.UseVisualStyleBackColor = True
        '
        'cmbCond
        '
        Me.cmbCond.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbCond.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCond.FormattingEnabled = True
        Me.cmbCond.Location = New System.Drawing.Point(162, 65)
        Me.cmbCond.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbCond.Name = "cmbCond"
        Me.cmbCond.Size = New System.Drawing.Size(309, 24)
        Me.cmbCond.TabIndex = 3
        '
        'ToolTip1
        '
        Me.ToolTip1.ToolTipTitle = "You can include project level vars inside global vars."
        '
        'txtExportTagFilter
        '
        Me.txtExportTagFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtExportTagFilter.ContextMenuStrip = Me.ctxExportTags
        Me.txtExportTagFilter.Location = New System.Drawing.Point(162, 121)
        Me.txtExportTagFilter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtExportTagFilter.Name = "txtExportTagFilter"
        Me.txtExportTagFilter.Size = New System.Drawing.Size(270, 25)
        Me.txtExportTagFilter.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.txtExportTagFilter, "Separate with ;")
        '
        'ctxExportTags
        '
        Me.ctxExportTags.Name = "ctxExportTags"
        Me.ctxExportTags.Size = New System.Drawing.Size(61, 4)
        '
        'cmdBulkAdd
        '
        Me.cmdBulkAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdBulkAdd.Location = New System.Drawing.Point(266, 471)
        Me.cmdBulkAdd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBulkAdd.Name = "cmdBulkAdd"
        Me.cmdBulkAdd.Size = New System.Drawing.Size(105, 49)
        Me.cmdBulkAdd.TabIndex = 5
        Me.cmdBulkAdd.Text = "Bulk Add"
        Me.ToolTip1.SetToolTip(Me.cmdBulkAdd, "Import a list with varname, value")
        Me.cmdBulkAdd.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(13, 9)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(637, 45)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Global variables can contain project variables (define in value/text with [varnam" &
    "e])"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.Location = New System.Drawing.Point(21, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(136, 22)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Export Tag Filter:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdTagHelp
        '
        Me.cmdTagHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdTagHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdTagHelp.Location = New System.Drawing.Point(438, 121)
        Me.cmdTagHelp.Name = "cmdTagHelp"
        Me.cmdTagHelp.Size = New System.Drawing.Size(33, 26)
        Me.cmdTagHelp.TabIndex = 21
        Me.cmdTagHelp.Text = "?"
        Me.cmdTagHelp.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(211, 59)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(521, 327)
        Me.TabControl1.TabIndex = 22
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtValue)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(513, 298)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Value"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.txtExportTagFilter)
        Me.TabPage2.Controls.Add(Me.cmdTagHelp)
        Me.TabPage2.Controls.Add(Me.chkConditional)
        Me.TabPage2.Controls.Add(Me.cmbCond)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(513, 298)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Conditional"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.ListSwitches)
        Me.TabPage3.Controls.Add(Me.Panel1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(513, 298)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Switchable"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'ListSwitches
        '
        Me.ListSwitches.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTag, Me.colSwitchTo})
        Me.ListSwitches.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListSwitches.HideSelection = False
        Me.ListSwitches.Location = New System.Drawing.Point(3, 3)
        Me.ListSwitches.Name = "ListSwitches"
        Me.ListSwitches.Size = New System.Drawing.Size(507, 252)
        Me.ListSwitches.TabIndex = 0
        Me.ListSwitches.UseCompatibleStateImageBehavior = False
        Me.ListSwitches.View = System.Windows.Forms.View.Details
        '
        'colTag
        '
        Me.colTag.Text = "Tag"
        Me.colTag.Width = 103
        '
        'colSwitchTo
        '
        Me.colSwitchTo.Text = "SwitchTo"
        Me.colSwitchTo.Width = 123
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmbVar)
        Me.Panel1.Controls.Add(Me.cmbTags)
        Me.Panel1.Controls.Add(Me.cmdAddSwitch)
        Me.Panel1.Controls.Add(Me.cmdRemoveSwitch)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(3, 255)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(507, 40)
        Me.Panel1.TabIndex = 4
        '
        'cmbVar
        '
        Me.cmbVar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVar.FormattingEnabled = True
        Me.cmbVar.Location = New System.Drawing.Point(208, 9)
        Me.cmbVar.Name = "cmbVar"
        Me.cmbVar.Size = New System.Drawing.Size(165, 24)
        Me.cmbVar.Sorted = True
        Me.cmbVar.TabIndex = 3
        '
        'cmbTags
        '
        Me.cmbTags.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTags.FormattingEnabled = True
        Me.cmbTags.Location = New System.Drawing.Point(13, 9)
        Me.cmbTags.Name = "cmbTags"
        Me.cmbTags.Size = New System.Drawing.Size(172, 24)
        Me.cmbTags.Sorted = True
        Me.cmbTags.TabIndex = 3
        '
        'cmdAddSwitch
        '
        Me.cmdAddSwitch.Location = New System.Drawing.Point(388, 3)
        Me.cmdAddSwitch.Name = "cmdAddSwitch"
        Me.cmdAddSwitch.Size = New System.Drawing.Size(75, 34)
        Me.cmdAddSwitch.TabIndex = 2
        Me.cmdAddSwitch.Text = "Add"
        Me.cmdAddSwitch.UseVisualStyleBackColor = True
        '
        'cmdRemoveSwitch
        '
        Me.cmdRemoveSwitch.Location = New System.Drawing.Point(469, 3)
        Me.cmdRemoveSwitch.Name = "cmdRemoveSwitch"
        Me.cmdRemoveSwitch.Size = New System.Drawing.Size(33, 34)
        Me.cmdRemoveSwitch.TabIndex = 2
        Me.cmdRemoveSwitch.Text = "X"
        Me.cmdRemoveSwitch.UseVisualStyleBackColor = True
        '
        'frmEditVar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 527)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdOkay)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdBulkAdd)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdAddUpdate)
        Me.Controls.Add(Me.txtVariable)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListVar)
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmEditVar"
        Me.Text = "Variables"
        Me.ctxList.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ListVar As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtVariable As System.Windows.Forms.TextBox
    Friend WithEvents cmdAddUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOkay As System.Windows.Forms.Button
    Friend WithEvents txtValue As System.Windows.Forms.RichTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkConditional As System.Windows.Forms.CheckBox
    Friend WithEvents cmbCond As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtExportTagFilter As System.Windows.Forms.TextBox
    Friend WithEvents ctxExportTags As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmdTagHelp As System.Windows.Forms.Button
    Friend WithEvents ctxList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents cmbTags As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAddSwitch As System.Windows.Forms.Button
    Friend WithEvents ListSwitches As System.Windows.Forms.ListView
    Friend WithEvents colTag As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSwitchTo As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdRemoveSwitch As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdBulkAdd As System.Windows.Forms.Button
    Friend WithEvents cmbVar As System.Windows.Forms.ComboBox
End Class
