<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGetDate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGetDate))
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txtDay = New System.Windows.Forms.TextBox()
        Me.TxtMonth = New System.Windows.Forms.TextBox()
        Me.TxtYear = New System.Windows.Forms.TextBox()
        Me.lblSlash1 = New System.Windows.Forms.Label()
        Me.lblSlash2 = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DT1 = New System.Windows.Forms.DateTimePicker()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(390, 18)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(84, 40)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.TabStop = False
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(390, 66)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(84, 40)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.TabStop = False
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'txtDay
        '
        Me.txtDay.Location = New System.Drawing.Point(51, 47)
        Me.txtDay.Name = "txtDay"
        Me.txtDay.Size = New System.Drawing.Size(43, 29)
        Me.txtDay.TabIndex = 0
        Me.txtDay.TabStop = False
        '
        'TxtMonth
        '
        Me.TxtMonth.Location = New System.Drawing.Point(129, 47)
        Me.TxtMonth.Name = "TxtMonth"
        Me.TxtMonth.Size = New System.Drawing.Size(43, 29)
        Me.TxtMonth.TabIndex = 1
        Me.TxtMonth.TabStop = False
        '
        'TxtYear
        '
        Me.TxtYear.Location = New System.Drawing.Point(202, 47)
        Me.TxtYear.Name = "TxtYear"
        Me.TxtYear.Size = New System.Drawing.Size(73, 29)
        Me.TxtYear.TabIndex = 2
        Me.TxtYear.TabStop = False
        '
        'lblSlash1
        '
        Me.lblSlash1.AutoSize = True
        Me.lblSlash1.Location = New System.Drawing.Point(102, 52)
        Me.lblSlash1.Name = "lblSlash1"
        Me.lblSlash1.Size = New System.Drawing.Size(16, 21)
        Me.lblSlash1.TabIndex = 6
        Me.lblSlash1.Text = "/"
        '
        'lblSlash2
        '
        Me.lblSlash2.AutoSize = True
        Me.lblSlash2.Location = New System.Drawing.Point(178, 52)
        Me.lblSlash2.Name = "lblSlash2"
        Me.lblSlash2.Size = New System.Drawing.Size(16, 21)
        Me.lblSlash2.TabIndex = 7
        Me.lblSlash2.Text = "/"
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Location = New System.Drawing.Point(402, 160)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(56, 21)
        Me.lblDate.TabIndex = 8
        Me.lblDate.Text = "Label4"
        Me.lblDate.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtDay)
        Me.GroupBox1.Controls.Add(Me.TxtYear)
        Me.GroupBox1.Controls.Add(Me.lblSlash1)
        Me.GroupBox1.Controls.Add(Me.TxtMonth)
        Me.GroupBox1.Controls.Add(Me.lblSlash2)
        Me.GroupBox1.Location = New System.Drawing.Point(42, 19)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(327, 108)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Day/Month/Year"
        '
        'DT1
        '
        Me.DT1.Location = New System.Drawing.Point(66, 153)
        Me.DT1.Name = "DT1"
        Me.DT1.Size = New System.Drawing.Size(290, 29)
        Me.DT1.TabIndex = 10
        Me.DT1.TabStop = False
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(388, 115)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(84, 40)
        Me.cmdHelp.TabIndex = 1
        Me.cmdHelp.TabStop = False
        Me.cmdHelp.Text = "Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'frmGetDate
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(486, 213)
        Me.Controls.Add(Me.DT1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblDate)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmGetDate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmGetDate"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents txtDay As TextBox
    Friend WithEvents TxtMonth As TextBox
    Friend WithEvents TxtYear As TextBox
    Friend WithEvents lblSlash1 As Label
    Friend WithEvents lblSlash2 As Label
    Friend WithEvents lblDate As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents DT1 As DateTimePicker
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents cmdHelp As Button
End Class
