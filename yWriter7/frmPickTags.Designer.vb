<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPickTags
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
		Me.ListTags = New System.Windows.Forms.ListBox()
		Me.txtOK = New System.Windows.Forms.Button()
		Me.txtCancel = New System.Windows.Forms.Button()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.SuspendLayout()
		'
		'ListTags
		'
		Me.ListTags.FormattingEnabled = True
		Me.ListTags.ItemHeight = 21
		Me.ListTags.Location = New System.Drawing.Point(13, 16)
		Me.ListTags.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ListTags.Name = "ListTags"
		Me.ListTags.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
		Me.ListTags.Size = New System.Drawing.Size(301, 382)
		Me.ListTags.Sorted = True
		Me.ListTags.TabIndex = 0
		Me.ToolTip1.SetToolTip(Me.ListTags, "Ctrl+Click to select multiple items")
		'
		'txtOK
		'
		Me.txtOK.AutoSize = True
		Me.txtOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.txtOK.Location = New System.Drawing.Point(231, 408)
		Me.txtOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtOK.Name = "txtOK"
		Me.txtOK.Size = New System.Drawing.Size(84, 52)
		Me.txtOK.TabIndex = 1
		Me.txtOK.Text = "Ok"
		Me.txtOK.UseVisualStyleBackColor = True
		'
		'txtCancel
		'
		Me.txtCancel.AutoSize = True
		Me.txtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.txtCancel.Location = New System.Drawing.Point(13, 408)
		Me.txtCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtCancel.Name = "txtCancel"
		Me.txtCancel.Size = New System.Drawing.Size(84, 52)
		Me.txtCancel.TabIndex = 1
		Me.txtCancel.Text = "Cancel"
		Me.txtCancel.UseVisualStyleBackColor = True
		'
		'frmPickTags
		'
		Me.AcceptButton = Me.txtOK
		Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
		Me.CancelButton = Me.txtCancel
		Me.ClientSize = New System.Drawing.Size(328, 472)
		Me.Controls.Add(Me.txtCancel)
		Me.Controls.Add(Me.txtOK)
		Me.Controls.Add(Me.ListTags)
		Me.DoubleBuffered = True
		Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.Name = "frmPickTags"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Pick Tags"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

	Friend WithEvents ListTags As System.Windows.Forms.ListBox
	Friend WithEvents txtOK As System.Windows.Forms.Button
	Friend WithEvents txtCancel As System.Windows.Forms.Button
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
