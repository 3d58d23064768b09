<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMetadataExport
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
        Me.cboReport = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlFields = New System.Windows.Forms.Panel()
        Me.chkCMT = New System.Windows.Forms.CheckBox()
        Me.chkREF = New System.Windows.Forms.CheckBox()
        Me.chkO = New System.Windows.Forms.CheckBox()
        Me.chkQ = New System.Windows.Forms.CheckBox()
        Me.chkP = New System.Windows.Forms.CheckBox()
        Me.chkS = New System.Windows.Forms.CheckBox()
        Me.chkN = New System.Windows.Forms.CheckBox()
        Me.chkSET = New System.Windows.Forms.CheckBox()
        Me.chkR = New System.Windows.Forms.CheckBox()
        Me.chkK = New System.Windows.Forms.CheckBox()
        Me.chkPHYS = New System.Windows.Forms.CheckBox()
        Me.chkC = New System.Windows.Forms.CheckBox()
        Me.chkE = New System.Windows.Forms.CheckBox()
        Me.chkSUM = New System.Windows.Forms.CheckBox()
        Me.chkTITLE = New System.Windows.Forms.CheckBox()
        Me.cmdGenerate = New System.Windows.Forms.Button()
        Me.cmdGenerateAll = New System.Windows.Forms.Button()
        Me.cmdSelectAll = New System.Windows.Forms.Button()
        Me.cmdClearAll = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.pnlFields.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboReport
        '
        Me.cboReport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReport.FormattingEnabled = True
        Me.cboReport.Location = New System.Drawing.Point(12, 38)
        Me.cboReport.Name = "cboReport"
        Me.cboReport.Size = New System.Drawing.Size(390, 25)
        Me.cboReport.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 19)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Report Type:"
        '
        'pnlFields
        '
        Me.pnlFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlFields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFields.Controls.Add(Me.chkCMT)
        Me.pnlFields.Controls.Add(Me.chkREF)
        Me.pnlFields.Controls.Add(Me.chkO)
        Me.pnlFields.Controls.Add(Me.chkQ)
        Me.pnlFields.Controls.Add(Me.chkP)
        Me.pnlFields.Controls.Add(Me.chkS)
        Me.pnlFields.Controls.Add(Me.chkN)
        Me.pnlFields.Controls.Add(Me.chkSET)
        Me.pnlFields.Controls.Add(Me.chkR)
        Me.pnlFields.Controls.Add(Me.chkK)
        Me.pnlFields.Controls.Add(Me.chkPHYS)
        Me.pnlFields.Controls.Add(Me.chkC)
        Me.pnlFields.Controls.Add(Me.chkE)
        Me.pnlFields.Controls.Add(Me.chkSUM)
        Me.pnlFields.Controls.Add(Me.chkTITLE)
        Me.pnlFields.Location = New System.Drawing.Point(12, 82)
        Me.pnlFields.Name = "pnlFields"
        Me.pnlFields.Size = New System.Drawing.Size(390, 262)
        Me.pnlFields.TabIndex = 2
        '
        'chkCMT
        '
        Me.chkCMT.AutoSize = True
        Me.chkCMT.Location = New System.Drawing.Point(240, 14)
        Me.chkCMT.Name = "chkCMT"
        Me.chkCMT.Size = New System.Drawing.Size(59, 23)
        Me.chkCMT.TabIndex = 14
        Me.chkCMT.Tag = "CMT"
        Me.chkCMT.Text = "CMT"
        Me.chkCMT.UseVisualStyleBackColor = True
        '
        'chkREF
        '
        Me.chkREF.AutoSize = True
        Me.chkREF.Location = New System.Drawing.Point(120, 188)
        Me.chkREF.Name = "chkREF"
        Me.chkREF.Size = New System.Drawing.Size(55, 23)
        Me.chkREF.TabIndex = 13
        Me.chkREF.Tag = "REF"
        Me.chkREF.Text = "REF"
        Me.chkREF.UseVisualStyleBackColor = True
        '
        'chkO
        '
        Me.chkO.AutoSize = True
        Me.chkO.Location = New System.Drawing.Point(120, 159)
        Me.chkO.Name = "chkO"
        Me.chkO.Size = New System.Drawing.Size(39, 23)
        Me.chkO.TabIndex = 12
        Me.chkO.Tag = "O"
        Me.chkO.Text = "O"
        Me.chkO.UseVisualStyleBackColor = True
        '
        'chkQ
        '
        Me.chkQ.AutoSize = True
        Me.chkQ.Location = New System.Drawing.Point(120, 130)
        Me.chkQ.Name = "chkQ"
        Me.chkQ.Size = New System.Drawing.Size(39, 23)
        Me.chkQ.TabIndex = 11
        Me.chkQ.Tag = "Q"
        Me.chkQ.Text = "Q"
        Me.chkQ.UseVisualStyleBackColor = True
        '
        'chkP
        '
        Me.chkP.AutoSize = True
        Me.chkP.Location = New System.Drawing.Point(120, 101)
        Me.chkP.Name = "chkP"
        Me.chkP.Size = New System.Drawing.Size(39, 23)
        Me.chkP.TabIndex = 10
        Me.chkP.Tag = "P"
        Me.chkP.Text = "P"
        Me.chkP.UseVisualStyleBackColor = True
        '
        'chkS
        '
        Me.chkS.AutoSize = True
        Me.chkS.Location = New System.Drawing.Point(120, 72)
        Me.chkS.Name = "chkS"
        Me.chkS.Size = New System.Drawing.Size(39, 23)
        Me.chkS.TabIndex = 9
        Me.chkS.Tag = "S"
        Me.chkS.Text = "S"
        Me.chkS.UseVisualStyleBackColor = True
        '
        'chkN
        '
        Me.chkN.AutoSize = True
        Me.chkN.Location = New System.Drawing.Point(120, 43)
        Me.chkN.Name = "chkN"
        Me.chkN.Size = New System.Drawing.Size(39, 23)
        Me.chkN.TabIndex = 8
        Me.chkN.Tag = "N"
        Me.chkN.Text = "N"
        Me.chkN.UseVisualStyleBackColor = True
        '
        'chkSET
        '
        Me.chkSET.AutoSize = True
        Me.chkSET.Location = New System.Drawing.Point(120, 14)
        Me.chkSET.Name = "chkSET"
        Me.chkSET.Size = New System.Drawing.Size(54, 23)
        Me.chkSET.TabIndex = 7
        Me.chkSET.Tag = "SET"
        Me.chkSET.Text = "SET"
        Me.chkSET.UseVisualStyleBackColor = True
        '
        'chkR
        '
        Me.chkR.AutoSize = True
        Me.chkR.Location = New System.Drawing.Point(15, 188)
        Me.chkR.Name = "chkR"
        Me.chkR.Size = New System.Drawing.Size(38, 23)
        Me.chkR.TabIndex = 6
        Me.chkR.Tag = "R"
        Me.chkR.Text = "R"
        Me.chkR.UseVisualStyleBackColor = True
        '
        'chkK
        '
        Me.chkK.AutoSize = True
        Me.chkK.Location = New System.Drawing.Point(15, 159)
        Me.chkK.Name = "chkK"
        Me.chkK.Size = New System.Drawing.Size(38, 23)
        Me.chkK.TabIndex = 5
        Me.chkK.Tag = "K"
        Me.chkK.Text = "K"
        Me.chkK.UseVisualStyleBackColor = True
        '
        'chkPHYS
        '
        Me.chkPHYS.AutoSize = True
        Me.chkPHYS.Location = New System.Drawing.Point(15, 130)
        Me.chkPHYS.Name = "chkPHYS"
        Me.chkPHYS.Size = New System.Drawing.Size(67, 23)
        Me.chkPHYS.TabIndex = 4
        Me.chkPHYS.Tag = "PHYS"
        Me.chkPHYS.Text = "PHYS"
        Me.chkPHYS.UseVisualStyleBackColor = True
        '
        'chkC
        '
        Me.chkC.AutoSize = True
        Me.chkC.Location = New System.Drawing.Point(15, 101)
        Me.chkC.Name = "chkC"
        Me.chkC.Size = New System.Drawing.Size(38, 23)
        Me.chkC.TabIndex = 3
        Me.chkC.Tag = "C"
        Me.chkC.Text = "C"
        Me.chkC.UseVisualStyleBackColor = True
        '
        'chkE
        '
        Me.chkE.AutoSize = True
        Me.chkE.Location = New System.Drawing.Point(15, 72)
        Me.chkE.Name = "chkE"
        Me.chkE.Size = New System.Drawing.Size(38, 23)
        Me.chkE.TabIndex = 2
        Me.chkE.Tag = "E"
        Me.chkE.Text = "E"
        Me.chkE.UseVisualStyleBackColor = True
        '
        'chkSUM
        '
        Me.chkSUM.AutoSize = True
        Me.chkSUM.Location = New System.Drawing.Point(15, 43)
        Me.chkSUM.Name = "chkSUM"
        Me.chkSUM.Size = New System.Drawing.Size(56, 23)
        Me.chkSUM.TabIndex = 1
        Me.chkSUM.Tag = "SUM"
        Me.chkSUM.Text = "SUM"
        Me.chkSUM.UseVisualStyleBackColor = True
        '
        'chkTITLE
        '
        Me.chkTITLE.AutoSize = True
        Me.chkTITLE.Location = New System.Drawing.Point(15, 14)
        Me.chkTITLE.Name = "chkTITLE"
        Me.chkTITLE.Size = New System.Drawing.Size(67, 23)
        Me.chkTITLE.TabIndex = 0
        Me.chkTITLE.Tag = "TITLE"
        Me.chkTITLE.Text = "TITLE"
        Me.chkTITLE.UseVisualStyleBackColor = True
        '
        'cmdGenerate
        '
        Me.cmdGenerate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGenerate.Location = New System.Drawing.Point(273, 358)
        Me.cmdGenerate.Name = "cmdGenerate"
        Me.cmdGenerate.Size = New System.Drawing.Size(129, 37)
        Me.cmdGenerate.TabIndex = 3
        Me.cmdGenerate.Text = "Generate"
        Me.cmdGenerate.UseVisualStyleBackColor = True
        '
        'cmdGenerateAll
        '
        Me.cmdGenerateAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdGenerateAll.Location = New System.Drawing.Point(12, 358)
        Me.cmdGenerateAll.Name = "cmdGenerateAll"
        Me.cmdGenerateAll.Size = New System.Drawing.Size(129, 37)
        Me.cmdGenerateAll.TabIndex = 4
        Me.cmdGenerateAll.Text = "Generate All"
        Me.cmdGenerateAll.UseVisualStyleBackColor = True
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSelectAll.Location = New System.Drawing.Point(12, 410)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.Size = New System.Drawing.Size(108, 32)
        Me.cmdSelectAll.TabIndex = 5
        Me.cmdSelectAll.Text = "Select All"
        Me.cmdSelectAll.UseVisualStyleBackColor = True
        '
        'cmdClearAll
        '
        Me.cmdClearAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdClearAll.Location = New System.Drawing.Point(126, 410)
        Me.cmdClearAll.Name = "cmdClearAll"
        Me.cmdClearAll.Size = New System.Drawing.Size(108, 32)
        Me.cmdClearAll.TabIndex = 6
        Me.cmdClearAll.Text = "Clear All"
        Me.cmdClearAll.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(273, 410)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(129, 32)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmMetadataExport
        '
        Me.AcceptButton = Me.cmdGenerate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(414, 454)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdClearAll)
        Me.Controls.Add(Me.cmdSelectAll)
        Me.Controls.Add(Me.cmdGenerateAll)
        Me.Controls.Add(Me.cmdGenerate)
        Me.Controls.Add(Me.pnlFields)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboReport)
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmMetadataExport"
        Me.Text = "Metadata Export"
        Me.pnlFields.ResumeLayout(False)
        Me.pnlFields.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cboReport As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents pnlFields As Panel
    Friend WithEvents chkTITLE As CheckBox
    Friend WithEvents chkSUM As CheckBox
    Friend WithEvents chkE As CheckBox
    Friend WithEvents chkC As CheckBox
    Friend WithEvents chkPHYS As CheckBox
    Friend WithEvents chkK As CheckBox
    Friend WithEvents chkR As CheckBox
    Friend WithEvents chkSET As CheckBox
    Friend WithEvents chkN As CheckBox
    Friend WithEvents chkS As CheckBox
    Friend WithEvents chkP As CheckBox
    Friend WithEvents chkQ As CheckBox
    Friend WithEvents chkO As CheckBox
    Friend WithEvents chkREF As CheckBox
    Friend WithEvents chkCMT As CheckBox
    Friend WithEvents cmdGenerate As Button
    Friend WithEvents cmdGenerateAll As Button
    Friend WithEvents cmdSelectAll As Button
    Friend WithEvents cmdClearAll As Button
    Friend WithEvents cmdCancel As Button
End Class
