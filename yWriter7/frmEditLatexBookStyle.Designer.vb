<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditLatexBookStyle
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditLatexBookStyle))
        Me.cmbLatexBookStyles = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDocumentClass = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.rtbStyle = New System.Windows.Forms.RichTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdDefaultClass = New System.Windows.Forms.Button()
        Me.cmdDefaultStyle = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmbLatexBookStyles
        '
        Me.cmbLatexBookStyles.FormattingEnabled = True
        Me.cmbLatexBookStyles.Location = New System.Drawing.Point(158, 33)
        Me.cmbLatexBookStyles.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbLatexBookStyles.Name = "cmbLatexBookStyles"
        Me.cmbLatexBookStyles.Size = New System.Drawing.Size(380, 26)
        Me.cmbLatexBookStyles.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(56, 36)
        Me.Label6.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 18)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Book Styles:"
        '
        'txtDocumentClass
        '
        Me.txtDocumentClass.Location = New System.Drawing.Point(158, 79)
        Me.txtDocumentClass.Name = "txtDocumentClass"
        Me.txtDocumentClass.Size = New System.Drawing.Size(625, 29)
        Me.txtDocumentClass.TabIndex = 5
        Me.txtDocumentClass.Text = "\documentclass[11pt,openany,twoside,extrafontsizes,final]{memoir}"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(28, 82)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 18)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "DocumentClass:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(774, 563)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(120, 34)
        Me.cmdSave.TabIndex = 6
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'rtbStyle
        '
        Me.rtbStyle.Location = New System.Drawing.Point(158, 135)
        Me.rtbStyle.Name = "rtbStyle"
        Me.rtbStyle.Size = New System.Drawing.Size(625, 401)
        Me.rtbStyle.TabIndex = 7
        Me.rtbStyle.Text = resources.GetString("rtbStyle.Text")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(105, 138)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 18)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Style:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdDefaultClass
        '
        Me.cmdDefaultClass.Location = New System.Drawing.Point(811, 74)
        Me.cmdDefaultClass.Name = "cmdDefaultClass"
        Me.cmdDefaultClass.Size = New System.Drawing.Size(83, 34)
        Me.cmdDefaultClass.TabIndex = 6
        Me.cmdDefaultClass.Text = "Default"
        Me.cmdDefaultClass.UseVisualStyleBackColor = True
        '
        'cmdDefaultStyle
        '
        Me.cmdDefaultStyle.Location = New System.Drawing.Point(811, 315)
        Me.cmdDefaultStyle.Name = "cmdDefaultStyle"
        Me.cmdDefaultStyle.Size = New System.Drawing.Size(83, 34)
        Me.cmdDefaultStyle.TabIndex = 6
        Me.cmdDefaultStyle.Text = "Default"
        Me.cmdDefaultStyle.UseVisualStyleBackColor = True
        '
        'frmEditLatexBookStyle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(944, 623)
        Me.Controls.Add(Me.rtbStyle)
        Me.Controls.Add(Me.cmdDefaultStyle)
        Me.Controls.Add(Me.cmdDefaultClass)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.txtDocumentClass)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbLatexBookStyles)
        Me.Controls.Add(Me.Label6)
        Me.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmEditLatexBookStyle"
        Me.Text = "Latex Book Style"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmbLatexBookStyles As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtDocumentClass As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents cmdSave As Button
    Friend WithEvents rtbStyle As RichTextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cmdDefaultClass As Button
    Friend WithEvents cmdDefaultStyle As Button
End Class
