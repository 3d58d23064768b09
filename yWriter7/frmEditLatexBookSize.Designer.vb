<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditLatexBookSize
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbLatexBookSizes = New System.Windows.Forms.ComboBox()
        Me.txtStockH = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtStockW = New System.Windows.Forms.TextBox()
        Me.txtBlockH = New System.Windows.Forms.TextBox()
        Me.txtBlockW = New System.Windows.Forms.TextBox()
        Me.txtMarginLeft = New System.Windows.Forms.TextBox()
        Me.txtMarginRight = New System.Windows.Forms.TextBox()
        Me.txtMarginUpper = New System.Windows.Forms.TextBox()
        Me.txtMarginLower = New System.Windows.Forms.TextBox()
        Me.txtMarginHeader = New System.Windows.Forms.TextBox()
        Me.txtMarginFooter = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(140, 86)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Stock Size"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(104, 135)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(119, 18)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Type Block Size"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(59, 184)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(170, 18)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Left and Right Margins*"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(35, 235)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(194, 18)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Upper and Lower margins*"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 289)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(200, 18)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Header and Footer margins"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(131, 36)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(92, 18)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Book Sizes:"
        '
        'cmbLatexBookSizes
        '
        Me.cmbLatexBookSizes.FormattingEnabled = True
        Me.cmbLatexBookSizes.Location = New System.Drawing.Point(250, 28)
        Me.cmbLatexBookSizes.Name = "cmbLatexBookSizes"
        Me.cmbLatexBookSizes.Size = New System.Drawing.Size(225, 26)
        Me.cmbLatexBookSizes.TabIndex = 1
        '
        'txtStockH
        '
        Me.txtStockH.Location = New System.Drawing.Point(250, 83)
        Me.txtStockH.Name = "txtStockH"
        Me.txtStockH.Size = New System.Drawing.Size(84, 29)
        Me.txtStockH.TabIndex = 2
        Me.txtStockH.Text = "9in"
        Me.txtStockH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(456, 94)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 18)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "in/pt/mm"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtStockW
        '
        Me.txtStockW.Location = New System.Drawing.Point(356, 83)
        Me.txtStockW.Name = "txtStockW"
        Me.txtStockW.Size = New System.Drawing.Size(82, 29)
        Me.txtStockW.TabIndex = 2
        Me.txtStockW.Text = "6in"
        Me.txtStockW.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBlockH
        '
        Me.txtBlockH.Location = New System.Drawing.Point(250, 132)
        Me.txtBlockH.Name = "txtBlockH"
        Me.txtBlockH.Size = New System.Drawing.Size(84, 29)
        Me.txtBlockH.TabIndex = 2
        Me.txtBlockH.Text = "7.5in"
        Me.txtBlockH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBlockW
        '
        Me.txtBlockW.Location = New System.Drawing.Point(356, 132)
        Me.txtBlockW.Name = "txtBlockW"
        Me.txtBlockW.Size = New System.Drawing.Size(82, 29)
        Me.txtBlockW.TabIndex = 2
        Me.txtBlockW.Text = "4.6in"
        Me.txtBlockW.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMarginLeft
        '
        Me.txtMarginLeft.Location = New System.Drawing.Point(250, 184)
        Me.txtMarginLeft.Name = "txtMarginLeft"
        Me.txtMarginLeft.Size = New System.Drawing.Size(84, 29)
        Me.txtMarginLeft.TabIndex = 2
        Me.txtMarginLeft.Text = "0.45in"
        Me.txtMarginLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMarginRight
        '
        Me.txtMarginRight.Location = New System.Drawing.Point(356, 184)
        Me.txtMarginRight.Name = "txtMarginRight"
        Me.txtMarginRight.Size = New System.Drawing.Size(82, 29)
        Me.txtMarginRight.TabIndex = 2
        Me.txtMarginRight.Text = "*"
        Me.txtMarginRight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMarginUpper
        '
        Me.txtMarginUpper.Location = New System.Drawing.Point(250, 232)
        Me.txtMarginUpper.Name = "txtMarginUpper"
        Me.txtMarginUpper.Size = New System.Drawing.Size(84, 29)
        Me.txtMarginUpper.TabIndex = 2
        Me.txtMarginUpper.Text = "0.4in"
        Me.txtMarginUpper.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMarginLower
        '
        Me.txtMarginLower.Location = New System.Drawing.Point(356, 232)
        Me.txtMarginLower.Name = "txtMarginLower"
        Me.txtMarginLower.Size = New System.Drawing.Size(82, 29)
        Me.txtMarginLower.TabIndex = 2
        Me.txtMarginLower.Text = "*"
        Me.txtMarginLower.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMarginHeader
        '
        Me.txtMarginHeader.Location = New System.Drawing.Point(250, 286)
        Me.txtMarginHeader.Name = "txtMarginHeader"
        Me.txtMarginHeader.Size = New System.Drawing.Size(84, 29)
        Me.txtMarginHeader.TabIndex = 2
        Me.txtMarginHeader.Text = "1pt"
        Me.txtMarginHeader.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMarginFooter
        '
        Me.txtMarginFooter.Location = New System.Drawing.Point(356, 286)
        Me.txtMarginFooter.Name = "txtMarginFooter"
        Me.txtMarginFooter.Size = New System.Drawing.Size(82, 29)
        Me.txtMarginFooter.TabIndex = 2
        Me.txtMarginFooter.Text = "32pt"
        Me.txtMarginFooter.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(68, 378)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(288, 18)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "* in one of the two fields to auto-calculate"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(392, 370)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(120, 34)
        Me.cmdSave.TabIndex = 3
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(456, 143)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 18)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "in/pt/mm"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(456, 195)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(67, 18)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "in/pt/mm"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(456, 243)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(67, 18)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "in/pt/mm"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(456, 297)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 18)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "in/pt/mm"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(497, 28)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(47, 26)
        Me.cmdDelete.TabIndex = 4
        Me.cmdDelete.Text = "X"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'frmEditLatexBookSize
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(556, 424)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.txtBlockW)
        Me.Controls.Add(Me.txtMarginFooter)
        Me.Controls.Add(Me.txtMarginLower)
        Me.Controls.Add(Me.txtMarginRight)
        Me.Controls.Add(Me.txtStockW)
        Me.Controls.Add(Me.txtBlockH)
        Me.Controls.Add(Me.txtMarginHeader)
        Me.Controls.Add(Me.txtMarginUpper)
        Me.Controls.Add(Me.txtMarginLeft)
        Me.Controls.Add(Me.txtStockH)
        Me.Controls.Add(Me.cmbLatexBookSizes)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmEditLatexBookSize"
        Me.Text = "Edit Latex Book Size"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbLatexBookSizes As System.Windows.Forms.ComboBox
    Friend WithEvents txtStockH As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtStockW As System.Windows.Forms.TextBox
    Friend WithEvents txtBlockH As System.Windows.Forms.TextBox
    Friend WithEvents txtBlockW As System.Windows.Forms.TextBox
    Friend WithEvents txtMarginLeft As System.Windows.Forms.TextBox
    Friend WithEvents txtMarginRight As System.Windows.Forms.TextBox
    Friend WithEvents txtMarginUpper As System.Windows.Forms.TextBox
    Friend WithEvents txtMarginLower As System.Windows.Forms.TextBox
    Friend WithEvents txtMarginHeader As System.Windows.Forms.TextBox
    Friend WithEvents txtMarginFooter As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents cmdDelete As Button
End Class
