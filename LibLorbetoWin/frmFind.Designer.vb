<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmFind
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdFindPrev As System.Windows.Forms.Button
    Public WithEvents chkCaseSensitive As System.Windows.Forms.CheckBox
    Public WithEvents cmdReplaceAll As System.Windows.Forms.Button
    Public WithEvents cmdReplace As System.Windows.Forms.Button
    Public WithEvents cmbReplace As System.Windows.Forms.ComboBox
    Public WithEvents cmbFind As System.Windows.Forms.ComboBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdFind As System.Windows.Forms.Button
    Public WithEvents lblReplace As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdFindPrev = New System.Windows.Forms.Button()
        Me.chkCaseSensitive = New System.Windows.Forms.CheckBox()
        Me.cmdReplaceAll = New System.Windows.Forms.Button()
        Me.cmdReplace = New System.Windows.Forms.Button()
        Me.cmbReplace = New System.Windows.Forms.ComboBox()
        Me.cmbFind = New System.Windows.Forms.ComboBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdFind = New System.Windows.Forms.Button()
        Me.lblReplace = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkWholeWordOnly = New System.Windows.Forms.CheckBox()
        Me.chkRegex = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'cmdFindPrev
        '
        Me.cmdFindPrev.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFindPrev.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFindPrev.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdFindPrev.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cmdFindPrev.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFindPrev.Location = New System.Drawing.Point(458, 80)
        Me.cmdFindPrev.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFindPrev.Name = "cmdFindPrev"
        Me.cmdFindPrev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFindPrev.Size = New System.Drawing.Size(141, 50)
        Me.cmdFindPrev.TabIndex = 9
        Me.cmdFindPrev.Text = "&Previous"
        Me.cmdFindPrev.UseVisualStyleBackColor = True
        '
        'chkCaseSensitive
        '
        Me.chkCaseSensitive.BackColor = System.Drawing.SystemColors.Control
        Me.chkCaseSensitive.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCaseSensitive.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCaseSensitive.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.chkCaseSensitive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCaseSensitive.Location = New System.Drawing.Point(195, 108)
        Me.chkCaseSensitive.Margin = New System.Windows.Forms.Padding(4)
        Me.chkCaseSensitive.Name = "chkCaseSensitive"
        Me.chkCaseSensitive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCaseSensitive.Size = New System.Drawing.Size(227, 36)
        Me.chkCaseSensitive.TabIndex = 6
        Me.chkCaseSensitive.Text = "Case Sensitive"
        Me.chkCaseSensitive.UseVisualStyleBackColor = False
        '
        'cmdReplaceAll
        '
        Me.cmdReplaceAll.BackColor = System.Drawing.SystemColors.Control
        Me.cmdReplaceAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReplaceAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdReplaceAll.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cmdReplaceAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdReplaceAll.Location = New System.Drawing.Point(458, 200)
        Me.cmdReplaceAll.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdReplaceAll.Name = "cmdReplaceAll"
        Me.cmdReplaceAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReplaceAll.Size = New System.Drawing.Size(141, 50)
        Me.cmdReplaceAll.TabIndex = 5
        Me.cmdReplaceAll.Text = "Replace &All"
        Me.cmdReplaceAll.UseVisualStyleBackColor = True
        '
        'cmdReplace
        '
        Me.cmdReplace.BackColor = System.Drawing.SystemColors.Control
        Me.cmdReplace.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReplace.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdReplace.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cmdReplace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdReplace.Location = New System.Drawing.Point(458, 142)
        Me.cmdReplace.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdReplace.Name = "cmdReplace"
        Me.cmdReplace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReplace.Size = New System.Drawing.Size(141, 50)
        Me.cmdReplace.TabIndex = 4
        Me.cmdReplace.Text = "&Replace"
        Me.cmdReplace.UseVisualStyleBackColor = True
        '
        'cmbReplace
        '
        Me.cmbReplace.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmbReplace.BackColor = System.Drawing.SystemColors.Window
        Me.cmbReplace.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbReplace.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cmbReplace.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbReplace.Location = New System.Drawing.Point(184, 71)
        Me.cmbReplace.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbReplace.Name = "cmbReplace"
        Me.cmbReplace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbReplace.Size = New System.Drawing.Size(255, 29)
        Me.cmbReplace.TabIndex = 1
        '
        'cmbFind
        '
        Me.cmbFind.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmbFind.BackColor = System.Drawing.SystemColors.Window
        Me.cmbFind.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbFind.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cmbFind.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbFind.Location = New System.Drawing.Point(184, 24)
        Me.cmbFind.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbFind.Name = "cmbFind"
        Me.cmbFind.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbFind.Size = New System.Drawing.Size(255, 29)
        Me.cmbFind.TabIndex = 0
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(13, 204)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(105, 46)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Exit"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdFind
        '
        Me.cmdFind.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFind.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFind.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdFind.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cmdFind.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFind.Location = New System.Drawing.Point(458, 17)
        Me.cmdFind.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFind.Size = New System.Drawing.Size(141, 50)
        Me.cmdFind.TabIndex = 2
        Me.cmdFind.Text = "&Find"
        Me.cmdFind.UseVisualStyleBackColor = True
        '
        'lblReplace
        '
        Me.lblReplace.BackColor = System.Drawing.SystemColors.Control
        Me.lblReplace.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReplace.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.lblReplace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReplace.Location = New System.Drawing.Point(19, 80)
        Me.lblReplace.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblReplace.Name = "lblReplace"
        Me.lblReplace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReplace.Size = New System.Drawing.Size(140, 35)
        Me.lblReplace.TabIndex = 8
        Me.lblReplace.Text = "Replace With:"
        Me.lblReplace.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(33, 28)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(126, 35)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Find What:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkWholeWordOnly
        '
        Me.chkWholeWordOnly.BackColor = System.Drawing.SystemColors.Control
        Me.chkWholeWordOnly.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkWholeWordOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkWholeWordOnly.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.chkWholeWordOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkWholeWordOnly.Location = New System.Drawing.Point(195, 142)
        Me.chkWholeWordOnly.Margin = New System.Windows.Forms.Padding(4)
        Me.chkWholeWordOnly.Name = "chkWholeWordOnly"
        Me.chkWholeWordOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkWholeWordOnly.Size = New System.Drawing.Size(227, 36)
        Me.chkWholeWordOnly.TabIndex = 6
        Me.chkWholeWordOnly.Text = "Whole word only"
        Me.chkWholeWordOnly.UseVisualStyleBackColor = False
        '
        'chkRegex
        '
        Me.chkRegex.BackColor = System.Drawing.SystemColors.Control
        Me.chkRegex.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRegex.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRegex.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.chkRegex.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRegex.Location = New System.Drawing.Point(195, 174)
        Me.chkRegex.Margin = New System.Windows.Forms.Padding(4)
        Me.chkRegex.Name = "chkRegex"
        Me.chkRegex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRegex.Size = New System.Drawing.Size(227, 36)
        Me.chkRegex.TabIndex = 6
        Me.chkRegex.Text = "Regular Expressions"
        Me.chkRegex.UseVisualStyleBackColor = False
        '
        'frmFind
        '
        Me.AcceptButton = Me.cmdFind
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(615, 260)
        Me.Controls.Add(Me.cmdFindPrev)
        Me.Controls.Add(Me.chkRegex)
        Me.Controls.Add(Me.chkWholeWordOnly)
        Me.Controls.Add(Me.chkCaseSensitive)
        Me.Controls.Add(Me.cmdReplaceAll)
        Me.Controls.Add(Me.cmdReplace)
        Me.Controls.Add(Me.cmbReplace)
        Me.Controls.Add(Me.cmbFind)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdFind)
        Me.Controls.Add(Me.lblReplace)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFind"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Find"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents chkWholeWordOnly As CheckBox
    Public WithEvents chkRegex As CheckBox
End Class
