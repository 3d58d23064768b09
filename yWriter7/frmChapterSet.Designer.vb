<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmChapterSet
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
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lstDoNotExport = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lstExport = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmbChapterSet = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblExport = New System.Windows.Forms.Label()
        Me.lblPending = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.Location = New System.Drawing.Point(76, 497)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(118, 26)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Chapter Sets:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lstDoNotExport
        '
        Me.lstDoNotExport.AllowDrop = True
        Me.lstDoNotExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.lstDoNotExport.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.lstDoNotExport.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstDoNotExport.HideSelection = False
        Me.lstDoNotExport.Location = New System.Drawing.Point(391, 46)
        Me.lstDoNotExport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstDoNotExport.Name = "lstDoNotExport"
        Me.lstDoNotExport.Size = New System.Drawing.Size(348, 418)
        Me.lstDoNotExport.TabIndex = 13
        Me.lstDoNotExport.UseCompatibleStateImageBehavior = False
        Me.lstDoNotExport.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Width = 300
        '
        'lstExport
        '
        Me.lstExport.AllowDrop = True
        Me.lstExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.lstExport.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lstExport.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstExport.HideSelection = False
        Me.lstExport.Location = New System.Drawing.Point(20, 47)
        Me.lstExport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstExport.Name = "lstExport"
        Me.lstExport.Size = New System.Drawing.Size(348, 418)
        Me.lstExport.TabIndex = 14
        Me.lstExport.UseCompatibleStateImageBehavior = False
        Me.lstExport.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 300
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.Location = New System.Drawing.Point(13, 493)
        Me.cmdDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(55, 26)
        Me.cmdDelete.TabIndex = 10
        Me.cmdDelete.Text = "X"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.Location = New System.Drawing.Point(600, 487)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(98, 36)
        Me.cmdSave.TabIndex = 11
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmbChapterSet
        '
        Me.cmbChapterSet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbChapterSet.FormattingEnabled = True
        Me.cmbChapterSet.Location = New System.Drawing.Point(208, 494)
        Me.cmbChapterSet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbChapterSet.Name = "cmbChapterSet"
        Me.cmbChapterSet.Size = New System.Drawing.Size(376, 26)
        Me.cmbChapterSet.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(412, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(211, 18)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Do not export these chapters:"
        '
        'lblExport
        '
        Me.lblExport.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblExport.AutoSize = True
        Me.lblExport.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblExport.Location = New System.Drawing.Point(40, 16)
        Me.lblExport.Name = "lblExport"
        Me.lblExport.Size = New System.Drawing.Size(163, 18)
        Me.lblExport.TabIndex = 8
        Me.lblExport.Text = "Export these chapters:"
        '
        'lblPending
        '
        Me.lblPending.AutoSize = True
        Me.lblPending.Location = New System.Drawing.Point(717, 496)
        Me.lblPending.Name = "lblPending"
        Me.lblPending.Size = New System.Drawing.Size(13, 18)
        Me.lblPending.TabIndex = 16
        Me.lblPending.Text = "!"
        '
        'frmChapterSet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 538)
        Me.Controls.Add(Me.lblPending)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lstDoNotExport)
        Me.Controls.Add(Me.lstExport)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmbChapterSet)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblExport)
        Me.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmChapterSet"
        Me.Text = "Chapter Sets"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label5 As Label
    Friend WithEvents lstDoNotExport As ListView
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents lstExport As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents cmdDelete As Button
    Friend WithEvents cmdSave As Button
    Friend WithEvents cmbChapterSet As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lblExport As Label
    Friend WithEvents lblPending As Label
End Class
