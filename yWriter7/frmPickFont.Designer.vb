<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPickFont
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
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmbFontSize As System.Windows.Forms.ComboBox
	Public WithEvents cmbFont As System.Windows.Forms.ComboBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmbFontSize = New System.Windows.Forms.ComboBox
		Me.cmbFont = New System.Windows.Forms.ComboBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.Font = New System.Drawing.Font("Segoe UI", 12.0!)
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(476, 152)
		Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(110, 52)
		Me.cmdOK.TabIndex = 4
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = True
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.Font = New System.Drawing.Font("Segoe UI", 12.0!)
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(24, 152)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(110, 52)
		Me.cmdCancel.TabIndex = 3
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = True
		Me.cmbFontSize.BackColor = System.Drawing.SystemColors.Window
		Me.cmbFontSize.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbFontSize.Font = New System.Drawing.Font("Segoe UI", 12.0!)
		Me.cmbFontSize.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbFontSize.Location = New System.Drawing.Point(421, 63)
		Me.cmbFontSize.Margin = New System.Windows.Forms.Padding(4)
		Me.cmbFontSize.Name = "cmbFontSize"
		Me.cmbFontSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbFontSize.Size = New System.Drawing.Size(102, 29)
		Me.cmbFontSize.TabIndex = 1
		Me.cmbFont.BackColor = System.Drawing.SystemColors.Window
		Me.cmbFont.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbFont.Font = New System.Drawing.Font("Segoe UI", 12.0!)
		Me.cmbFont.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbFont.Location = New System.Drawing.Point(135, 63)
		Me.cmbFont.Margin = New System.Windows.Forms.Padding(4)
		Me.cmbFont.Name = "cmbFont"
		Me.cmbFont.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbFont.Size = New System.Drawing.Size(278, 29)
		Me.cmbFont.Sorted = True
		Me.cmbFont.TabIndex = 0
		Me.cmbFont.Text = "cmbFont"
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!)
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(46, 58)
		Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(81, 32)
		Me.Label1.TabIndex = 2
		Me.Label1.Text = "Font:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(603, 222)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmbFontSize)
		Me.Controls.Add(Me.cmbFont)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmPickFont"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Choose Font"
		Me.ResumeLayout(False)
	End Sub
#End Region 
End Class
