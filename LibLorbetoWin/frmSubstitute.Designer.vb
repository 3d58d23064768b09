<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubstitute
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents txtReplaceWith As System.Windows.Forms.TextBox
    Public WithEvents txtLookfor As System.Windows.Forms.TextBox
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        cmdCancel = New Button()
        cmdOK = New Button()
        txtReplaceWith = New TextBox()
        txtLookfor = New TextBox()
        _Label1_1 = New Label()
        _Label1_0 = New Label()
        SuspendLayout()
        ' 
        ' cmdCancel
        ' 
        cmdCancel.BackColor = SystemColors.Control
        cmdCancel.Cursor = Cursors.Default
        cmdCancel.ForeColor = SystemColors.ControlText
        cmdCancel.Location = New Point(25, 172)
        cmdCancel.Margin = New Padding(5, 5, 5, 5)
        cmdCancel.Name = "cmdCancel"
        cmdCancel.RightToLeft = RightToLeft.No
        cmdCancel.Size = New Size(117, 35)
        cmdCancel.TabIndex = 3
        cmdCancel.Text = "Cancel"
        cmdCancel.UseVisualStyleBackColor = True
        ' 
        ' cmdOK
        ' 
        cmdOK.BackColor = SystemColors.Control
        cmdOK.Cursor = Cursors.Default
        cmdOK.ForeColor = SystemColors.ControlText
        cmdOK.Location = New Point(389, 172)
        cmdOK.Margin = New Padding(5, 5, 5, 5)
        cmdOK.Name = "cmdOK"
        cmdOK.RightToLeft = RightToLeft.No
        cmdOK.Size = New Size(117, 35)
        cmdOK.TabIndex = 2
        cmdOK.Text = "OK"
        cmdOK.UseVisualStyleBackColor = True
        ' 
        ' txtReplaceWith
        ' 
        txtReplaceWith.AcceptsReturn = True
        txtReplaceWith.BackColor = SystemColors.Window
        txtReplaceWith.Cursor = Cursors.IBeam
        txtReplaceWith.ForeColor = SystemColors.WindowText
        txtReplaceWith.Location = New Point(128, 100)
        txtReplaceWith.Margin = New Padding(5, 5, 5, 5)
        txtReplaceWith.MaxLength = 0
        txtReplaceWith.Name = "txtReplaceWith"
        txtReplaceWith.RightToLeft = RightToLeft.No
        txtReplaceWith.Size = New Size(354, 25)
        txtReplaceWith.TabIndex = 1
        ' 
        ' txtLookfor
        ' 
        txtLookfor.AcceptsReturn = True
        txtLookfor.BackColor = SystemColors.Window
        txtLookfor.Cursor = Cursors.IBeam
        txtLookfor.ForeColor = SystemColors.WindowText
        txtLookfor.Location = New Point(128, 52)
        txtLookfor.Margin = New Padding(5, 5, 5, 5)
        txtLookfor.MaxLength = 0
        txtLookfor.Name = "txtLookfor"
        txtLookfor.RightToLeft = RightToLeft.No
        txtLookfor.Size = New Size(354, 25)
        txtLookfor.TabIndex = 0
        ' 
        ' _Label1_1
        ' 
        _Label1_1.BackColor = SystemColors.Control
        _Label1_1.Cursor = Cursors.Default
        _Label1_1.ForeColor = SystemColors.ControlText
        _Label1_1.Location = New Point(27, 103)
        _Label1_1.Margin = New Padding(5, 0, 5, 0)
        _Label1_1.Name = "_Label1_1"
        _Label1_1.RightToLeft = RightToLeft.No
        _Label1_1.Size = New Size(91, 31)
        _Label1_1.TabIndex = 11
        _Label1_1.Text = "Replace with"
        _Label1_1.TextAlign = ContentAlignment.TopRight
        ' 
        ' _Label1_0
        ' 
        _Label1_0.BackColor = SystemColors.Control
        _Label1_0.Cursor = Cursors.Default
        _Label1_0.ForeColor = SystemColors.ControlText
        _Label1_0.Location = New Point(43, 55)
        _Label1_0.Margin = New Padding(5, 0, 5, 0)
        _Label1_0.Name = "_Label1_0"
        _Label1_0.RightToLeft = RightToLeft.No
        _Label1_0.Size = New Size(75, 31)
        _Label1_0.TabIndex = 10
        _Label1_0.Text = "Look for"
        _Label1_0.TextAlign = ContentAlignment.TopRight
        ' 
        ' frmSubstitute
        ' 
        AutoScaleDimensions = New SizeF(7F, 17F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(524, 232)
        Controls.Add(cmdCancel)
        Controls.Add(cmdOK)
        Controls.Add(txtReplaceWith)
        Controls.Add(txtLookfor)
        Controls.Add(_Label1_1)
        Controls.Add(_Label1_0)
        Font = New Font("Segoe UI", 10F)
        FormBorderStyle = FormBorderStyle.FixedSingle
        Margin = New Padding(3, 4, 3, 4)
        Name = "frmSubstitute"
        Text = "Set up Substitute"
        ResumeLayout(False)
        PerformLayout()
    End Sub
#End Region
End Class
