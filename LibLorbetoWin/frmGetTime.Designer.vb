<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGetTime
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents txtHours As System.Windows.Forms.TextBox
    Public WithEvents txtMinutes As System.Windows.Forms.TextBox
    Public WithEvents lblMinutesSplit As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.Panel
    Public WithEvents txtSeconds As System.Windows.Forms.TextBox
    Public WithEvents lblSecondsSplit As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGetTime))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtHours = New System.Windows.Forms.TextBox()
        Me.txtMinutes = New System.Windows.Forms.TextBox()
        Me.txtSeconds = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Frame2 = New System.Windows.Forms.Panel()
        Me.lblMinutesSplit = New System.Windows.Forms.Label()
        Me.lblSecondsSplit = New System.Windows.Forms.Label()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtHours
        '
        Me.txtHours.AcceptsReturn = True
        Me.txtHours.BackColor = System.Drawing.SystemColors.Window
        Me.txtHours.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHours.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHours.Location = New System.Drawing.Point(4, 5)
        Me.txtHours.MaxLength = 2
        Me.txtHours.Name = "txtHours"
        Me.txtHours.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHours.Size = New System.Drawing.Size(42, 29)
        Me.txtHours.TabIndex = 0
        Me.txtHours.Text = "00"
        Me.txtHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtHours, "Hours 00 to 23")
        '
        'txtMinutes
        '
        Me.txtMinutes.AcceptsReturn = True
        Me.txtMinutes.BackColor = System.Drawing.SystemColors.Window
        Me.txtMinutes.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinutes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinutes.Location = New System.Drawing.Point(62, 5)
        Me.txtMinutes.MaxLength = 2
        Me.txtMinutes.Name = "txtMinutes"
        Me.txtMinutes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMinutes.Size = New System.Drawing.Size(42, 29)
        Me.txtMinutes.TabIndex = 1
        Me.txtMinutes.Text = "00"
        Me.txtMinutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtMinutes, "Minutes 00 to 59")
        '
        'txtSeconds
        '
        Me.txtSeconds.AcceptsReturn = True
        Me.txtSeconds.BackColor = System.Drawing.SystemColors.Window
        Me.txtSeconds.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSeconds.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSeconds.Location = New System.Drawing.Point(219, 55)
        Me.txtSeconds.MaxLength = 2
        Me.txtSeconds.Name = "txtSeconds"
        Me.txtSeconds.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSeconds.Size = New System.Drawing.Size(42, 29)
        Me.txtSeconds.TabIndex = 2
        Me.txtSeconds.Text = "00"
        Me.txtSeconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtSeconds, "Seconds 00 to 59")
        '
        'cmdCancel
        '
        Me.cmdCancel.AutoSize = True
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(376, 93)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(123, 45)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.AutoSize = True
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(376, 30)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(123, 45)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Frame2)
        Me.Frame1.Controls.Add(Me.txtSeconds)
        Me.Frame1.Controls.Add(Me.lblSecondsSplit)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(12, 12)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(351, 126)
        Me.Frame1.TabIndex = 5
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "HH:mm:ss"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.txtHours)
        Me.Frame2.Controls.Add(Me.txtMinutes)
        Me.Frame2.Controls.Add(Me.lblMinutesSplit)
        Me.Frame2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(92, 50)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(110, 44)
        Me.Frame2.TabIndex = 7
        Me.Frame2.Text = "Frame2"
        '
        'lblMinutesSplit
        '
        Me.lblMinutesSplit.BackColor = System.Drawing.SystemColors.Control
        Me.lblMinutesSplit.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMinutesSplit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMinutesSplit.Location = New System.Drawing.Point(48, 6)
        Me.lblMinutesSplit.Name = "lblMinutesSplit"
        Me.lblMinutesSplit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMinutesSplit.Size = New System.Drawing.Size(12, 27)
        Me.lblMinutesSplit.TabIndex = 8
        Me.lblMinutesSplit.Text = ":"
        '
        'lblSecondsSplit
        '
        Me.lblSecondsSplit.AutoSize = True
        Me.lblSecondsSplit.BackColor = System.Drawing.SystemColors.Control
        Me.lblSecondsSplit.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSecondsSplit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSecondsSplit.Location = New System.Drawing.Point(202, 60)
        Me.lblSecondsSplit.Name = "lblSecondsSplit"
        Me.lblSecondsSplit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSecondsSplit.Size = New System.Drawing.Size(13, 21)
        Me.lblSecondsSplit.TabIndex = 6
        Me.lblSecondsSplit.Text = ":"
        '
        'frmGetTime
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(511, 152)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 26)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(373, 140)
        Me.Name = "frmGetTime"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Specify Time"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
