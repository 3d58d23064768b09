<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjectVar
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdAddUpdate = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOkay = New System.Windows.Forms.Button()
        Me.txtValue = New System.Windows.Forms.RichTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkConditional = New System.Windows.Forms.CheckBox()
        Me.cmbCond = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ctxExportTags = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdTagHelp = New System.Windows.Forms.Button()
        Me.ctxList.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListVar
        '
        Me.ListVar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListVar.ContextMenuStrip = Me.ctxList
        Me.ListVar.FormattingEnabled = True
        Me.ListVar.ItemHeight = 17
        Me.ListVar.Location = New System.Drawing.Point(12, 59)
        Me.ListVar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListVar.Name = "ListVar"
        Me.ListVar.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListVar.Size = New System.Drawing.Size(158, 310)
        Me.ListVar.TabIndex = 1
        '
        'ctxList
        '
        Me.ctxList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem})
        Me.ctxList.Name = "ctxList"
        Me.ctxList.Size = New System.Drawing.Size(117, 56)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(180, 26)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(180, 26)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(191, 59)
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
        Me.txtVariable.Location = New System.Drawing.Point(335, 56)
        Me.txtVariable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtVariable.Name = "txtVariable"
        Me.txtVariable.Size = New System.Drawing.Size(158, 25)
        Me.txtVariable.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(220, 89)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 23)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Value/Text:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdAddUpdate
        '
        Me.cmdAddUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddUpdate.Location = New System.Drawing.Point(498, 54)
        Me.cmdAddUpdate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAddUpdate.Name = "cmdAddUpdate"
        Me.cmdAddUpdate.Size = New System.Drawing.Size(152, 27)
        Me.cmdAddUpdate.TabIndex = 4
        Me.cmdAddUpdate.Text = "Add / Update"
        Me.cmdAddUpdate.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.Location = New System.Drawing.Point(135, 398)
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
        Me.cmdCancel.Location = New System.Drawing.Point(14, 399)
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
        Me.cmdOkay.Location = New System.Drawing.Point(566, 399)
        Me.cmdOkay.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdOkay.Name = "cmdOkay"
        Me.cmdOkay.Size = New System.Drawing.Size(84, 48)
        Me.cmdOkay.TabIndex = 5
        Me.cmdOkay.Text = "Okay"
        Me.cmdOkay.UseVisualStyleBackColor = True
        '
        'txtValue
        '
        Me.txtValue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtValue.Location = New System.Drawing.Point(335, 89)
        Me.txtValue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(315, 180)
        Me.txtValue.TabIndex = 1
        Me.txtValue.Text = ""
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(211, 311)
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
        Me.chkConditional.Location = New System.Drawing.Point(330, 277)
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
        Me.cmbCond.Location = New System.Drawing.Point(330, 308)
        Me.cmbCond.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbCond.Name = "cmbCond"
        Me.cmbCond.Size = New System.Drawing.Size(312, 25)
        Me.cmbCond.TabIndex = 3
        '
        'ToolTip1
        '
        Me.ToolTip1.ToolTipTitle = "You can include project level vars inside global vars."
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.ContextMenuStrip = Me.ctxExportTags
        Me.TextBox1.Location = New System.Drawing.Point(330, 341)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(272, 25)
        Me.TextBox1.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.TextBox1, "Separate with ;")
        '
        'ctxExportTags
        '
        Me.ctxExportTags.Name = "ctxExportTags"
        Me.ctxExportTags.Size = New System.Drawing.Size(61, 4)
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
        Me.Label5.Location = New System.Drawing.Point(189, 344)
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
        Me.cmdTagHelp.Location = New System.Drawing.Point(610, 340)
        Me.cmdTagHelp.Name = "cmdTagHelp"
        Me.cmdTagHelp.Size = New System.Drawing.Size(33, 26)
        Me.cmdTagHelp.TabIndex = 21
        Me.cmdTagHelp.Text = "?"
        Me.cmdTagHelp.UseVisualStyleBackColor = True
        '
        'frmProjectVar
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(661, 455)
        Me.Controls.Add(Me.cmdTagHelp)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbCond)
        Me.Controls.Add(Me.chkConditional)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.cmdOkay)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdAddUpdate)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.txtVariable)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListVar)
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmProjectVar"
        Me.Text = "Variables"
        Me.ctxList.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListVar As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtVariable As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdAddUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOkay As System.Windows.Forms.Button
    Friend WithEvents txtValue As System.Windows.Forms.RichTextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents chkConditional As CheckBox
    Friend WithEvents cmbCond As ComboBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label3 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents ctxExportTags As ContextMenuStrip
    Friend WithEvents cmdTagHelp As Button
    Friend WithEvents ctxList As ContextMenuStrip
    Friend WithEvents CopyToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As ToolStripMenuItem
End Class
