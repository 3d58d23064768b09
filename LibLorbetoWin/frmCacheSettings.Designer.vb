<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCacheSettings
	Inherits System.Windows.Forms.Form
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
	Public WithEvents txtCacheMemMB As System.Windows.Forms.TextBox
	Public WithEvents txtFileSizeMB As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCacheSettings))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.txtFileSizeMB = New System.Windows.Forms.TextBox
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.txtCacheMemMB = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.lblMaxMem = New System.Windows.Forms.Label
		Me.lblMaxFile = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOk = New System.Windows.Forms.Button
		Me.cmdDefaults = New System.Windows.Forms.Button
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtFileSizeMB
        '
        Me.txtFileSizeMB.AcceptsReturn = True
        Me.txtFileSizeMB.BackColor = System.Drawing.SystemColors.Window
        Me.txtFileSizeMB.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFileSizeMB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFileSizeMB.Location = New System.Drawing.Point(236, 44)
        Me.txtFileSizeMB.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFileSizeMB.MaxLength = 0
        Me.txtFileSizeMB.Name = "txtFileSizeMB"
        Me.txtFileSizeMB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFileSizeMB.Size = New System.Drawing.Size(94, 25)
        Me.txtFileSizeMB.TabIndex = 3
        Me.txtFileSizeMB.Text = "0.5"
        Me.txtFileSizeMB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtFileSizeMB, "KB")
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.txtCacheMemMB)
        Me.Frame1.Controls.Add(Me.txtFileSizeMB)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.lblMaxMem)
        Me.Frame1.Controls.Add(Me.lblMaxFile)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(15, 17)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(492, 203)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        '
        'txtCacheMemMB
        '
        Me.txtCacheMemMB.AcceptsReturn = True
        Me.txtCacheMemMB.BackColor = System.Drawing.SystemColors.Window
        Me.txtCacheMemMB.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCacheMemMB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCacheMemMB.Location = New System.Drawing.Point(236, 94)
        Me.txtCacheMemMB.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCacheMemMB.MaxLength = 0
        Me.txtCacheMemMB.Name = "txtCacheMemMB"
        Me.txtCacheMemMB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCacheMemMB.Size = New System.Drawing.Size(94, 25)
        Me.txtCacheMemMB.TabIndex = 4
        Me.txtCacheMemMB.Text = "256"
        Me.txtCacheMemMB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(6, 97)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(222, 28)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Memory cache size (Mb):"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMaxMem
        '
        Me.lblMaxMem.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxMem.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxMem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxMem.Location = New System.Drawing.Point(338, 97)
        Me.lblMaxMem.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMaxMem.Name = "lblMaxMem"
        Me.lblMaxMem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxMem.Size = New System.Drawing.Size(130, 28)
        Me.lblMaxMem.TabIndex = 5
        Me.lblMaxMem.Text = "(Max MAXMEM)"
        '
        'lblMaxFile
        '
        Me.lblMaxFile.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxFile.Location = New System.Drawing.Point(338, 47)
        Me.lblMaxFile.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMaxFile.Name = "lblMaxFile"
        Me.lblMaxFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxFile.Size = New System.Drawing.Size(130, 28)
        Me.lblMaxFile.TabIndex = 5
        Me.lblMaxFile.Text = "(Max MAXFILE)"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(14, 47)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(214, 28)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Max size of file to cache (Mb):"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(15, 240)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(96, 33)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.Location = New System.Drawing.Point(411, 240)
        Me.cmdOk.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(96, 33)
        Me.cmdOk.TabIndex = 0
        Me.cmdOk.Text = "Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdDefaults
        '
        Me.cmdDefaults.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDefaults.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDefaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDefaults.Location = New System.Drawing.Point(294, 240)
        Me.cmdDefaults.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDefaults.Name = "cmdDefaults"
        Me.cmdDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDefaults.Size = New System.Drawing.Size(96, 33)
        Me.cmdDefaults.TabIndex = 1
        Me.cmdDefaults.Text = "Defaults"
        Me.cmdDefaults.UseVisualStyleBackColor = True
        '
        'frmCacheSettings
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(520, 290)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdDefaults)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 24)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCacheSettings"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Settings"
        Me.Frame1.ResumeLayout(false)
        Me.Frame1.PerformLayout
        Me.ResumeLayout(false)

End Sub
	Public WithEvents cmdDefaults As System.Windows.Forms.Button
	Public WithEvents lblMaxMem As System.Windows.Forms.Label
	Public WithEvents lblMaxFile As System.Windows.Forms.Label
#End Region 
End Class
