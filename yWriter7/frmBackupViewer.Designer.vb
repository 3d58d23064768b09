<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBackupViewer
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents clmScene As System.Windows.Forms.ColumnHeader
	Public WithEvents ListView1 As System.Windows.Forms.ListView
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
	Public WithEvents TreeView1 As System.Windows.Forms.TreeView
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.txtFilter = New System.Windows.Forms.TextBox
		Me.ListView1 = New System.Windows.Forms.ListView
		Me.clmDate = New System.Windows.Forms.ColumnHeader
		Me.clmScene = New System.Windows.Forms.ColumnHeader
		Me.clmFilename = New System.Windows.Forms.ColumnHeader
		Me.cmdExit = New System.Windows.Forms.Button
		Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
		Me.TreeView1 = New System.Windows.Forms.TreeView
		Me.cmdHelp = New System.Windows.Forms.Button
		Me.cmdApplyFilter = New System.Windows.Forms.Button
		Me.cmdClearFilter = New System.Windows.Forms.Button
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.GroupBox1.SuspendLayout()
		Me.SuspendLayout()
		Me.txtFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtFilter.Location = New System.Drawing.Point(6, 22)
		Me.txtFilter.Name = "txtFilter"
		Me.txtFilter.Size = New System.Drawing.Size(613, 25)
		Me.txtFilter.TabIndex = 5
		Me.ToolTip1.SetToolTip(Me.txtFilter, "Applying this filter will only show scenes containing this text")
		Me.ListView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ListView1.BackColor = System.Drawing.SystemColors.Window
		Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader(){Me.clmDate, Me.clmScene, Me.clmFilename})
		Me.ListView1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ListView1.FullRowSelect = True
		Me.ListView1.HideSelection = False
		Me.ListView1.Location = New System.Drawing.Point(248, 14)
		Me.ListView1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.ListView1.Name = "ListView1"
		Me.ListView1.Size = New System.Drawing.Size(513, 229)
		Me.ListView1.Sorting = System.Windows.Forms.SortOrder.Ascending
		Me.ListView1.TabIndex = 3
		Me.ListView1.UseCompatibleStateImageBehavior = False
		Me.ListView1.View = System.Windows.Forms.View.Details
		Me.clmDate.Text = "Date"
		Me.clmDate.Width = 116
		Me.clmScene.Text = "Scene"
		Me.clmScene.Width = 216
		Me.clmFilename.Text = "Filename"
		Me.clmFilename.Width = 227
		Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Location = New System.Drawing.Point(642, 467)
		Me.cmdExit.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(118, 35)
		Me.cmdExit.TabIndex = 2
		Me.cmdExit.Text = "Exit"
		Me.cmdExit.UseVisualStyleBackColor = True
		Me.RichTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.RichTextBox1.Location = New System.Drawing.Point(248, 253)
		Me.RichTextBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.RichTextBox1.Name = "RichTextBox1"
		Me.RichTextBox1.Size = New System.Drawing.Size(515, 141)
		Me.RichTextBox1.TabIndex = 1
		Me.RichTextBox1.Text = ""
		Me.TreeView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
		Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.TreeView1.HideSelection = False
		Me.TreeView1.Location = New System.Drawing.Point(9, 14)
		Me.TreeView1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TreeView1.Name = "TreeView1"
		Me.TreeView1.Size = New System.Drawing.Size(231, 381)
		Me.TreeView1.Sorted = True
		Me.TreeView1.TabIndex = 0
		Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdHelp.BackColor = System.Drawing.SystemColors.Control
		Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdHelp.Location = New System.Drawing.Point(15, 467)
		Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.cmdHelp.Name = "cmdHelp"
		Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdHelp.Size = New System.Drawing.Size(41, 35)
		Me.cmdHelp.TabIndex = 2
		Me.cmdHelp.Text = "?"
		Me.cmdHelp.UseVisualStyleBackColor = True
		Me.cmdApplyFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdApplyFilter.BackColor = System.Drawing.SystemColors.Control
		Me.cmdApplyFilter.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdApplyFilter.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdApplyFilter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdApplyFilter.Location = New System.Drawing.Point(626, 22)
		Me.cmdApplyFilter.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.cmdApplyFilter.Name = "cmdApplyFilter"
		Me.cmdApplyFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdApplyFilter.Size = New System.Drawing.Size(73, 25)
		Me.cmdApplyFilter.TabIndex = 2
		Me.cmdApplyFilter.Text = "Apply"
		Me.cmdApplyFilter.UseVisualStyleBackColor = True
		Me.cmdClearFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdClearFilter.BackColor = System.Drawing.SystemColors.Control
		Me.cmdClearFilter.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdClearFilter.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdClearFilter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdClearFilter.Location = New System.Drawing.Point(707, 22)
		Me.cmdClearFilter.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.cmdClearFilter.Name = "cmdClearFilter"
		Me.cmdClearFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdClearFilter.Size = New System.Drawing.Size(40, 25)
		Me.cmdClearFilter.TabIndex = 2
		Me.cmdClearFilter.Text = "X"
		Me.cmdClearFilter.UseVisualStyleBackColor = True
		Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GroupBox1.Controls.Add(Me.txtFilter)
		Me.GroupBox1.Controls.Add(Me.cmdApplyFilter)
		Me.GroupBox1.Controls.Add(Me.cmdClearFilter)
		Me.GroupBox1.Location = New System.Drawing.Point(9, 399)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(754, 53)
		Me.GroupBox1.TabIndex = 6
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Filter"
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(775, 516)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.ListView1)
		Me.Controls.Add(Me.cmdHelp)
		Me.Controls.Add(Me.cmdExit)
		Me.Controls.Add(Me.RichTextBox1)
		Me.Controls.Add(Me.TreeView1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.DoubleBuffered = True
		Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.MinimumSize = New System.Drawing.Size(750, 550)
		Me.Name = "frmBackupViewer"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Backup Files"
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents clmDate As System.Windows.Forms.ColumnHeader
	Friend WithEvents clmFilename As System.Windows.Forms.ColumnHeader
	Public WithEvents cmdHelp As System.Windows.Forms.Button
	Friend WithEvents txtFilter As System.Windows.Forms.TextBox
	Public WithEvents cmdApplyFilter As System.Windows.Forms.Button
	Public WithEvents cmdClearFilter As System.Windows.Forms.Button
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
#End Region 
End Class
