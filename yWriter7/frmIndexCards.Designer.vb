<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIndexCards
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
        components = New System.ComponentModel.Container()
        NUDDown = New System.Windows.Forms.NumericUpDown()
        NUDAcross = New System.Windows.Forms.NumericUpDown()
        Label1 = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        lblPerPage = New System.Windows.Forms.Label()
        cmdOK = New System.Windows.Forms.Button()
        Label4 = New System.Windows.Forms.Label()
        NUDMargin = New System.Windows.Forms.NumericUpDown()
        ToolTip1 = New System.Windows.Forms.ToolTip(components)
        cmbFont = New System.Windows.Forms.ComboBox()
        cmbFontSize = New System.Windows.Forms.ComboBox()
        Label5 = New System.Windows.Forms.Label()
        CType(NUDDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(NUDAcross, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(NUDMargin, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' NUDDown
        ' 
        NUDDown.Font = New System.Drawing.Font("Segoe UI", 11.25F)
        NUDDown.Location = New System.Drawing.Point(113, 51)
        NUDDown.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        NUDDown.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        NUDDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        NUDDown.Name = "NUDDown"
        NUDDown.Size = New System.Drawing.Size(58, 27)
        NUDDown.TabIndex = 0
        NUDDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ToolTip1.SetToolTip(NUDDown, "Number of cards down the page")
        NUDDown.Value = New Decimal(New Integer() {3, 0, 0, 0})
        ' 
        ' NUDAcross
        ' 
        NUDAcross.Font = New System.Drawing.Font("Segoe UI", 11.25F)
        NUDAcross.Location = New System.Drawing.Point(113, 22)
        NUDAcross.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        NUDAcross.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        NUDAcross.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        NUDAcross.Name = "NUDAcross"
        NUDAcross.Size = New System.Drawing.Size(58, 27)
        NUDAcross.TabIndex = 0
        NUDAcross.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ToolTip1.SetToolTip(NUDAcross, "Number of cards across the page")
        NUDAcross.Value = New Decimal(New Integer() {2, 0, 0, 0})
        ' 
        ' Label1
        ' 
        Label1.Font = New System.Drawing.Font("Segoe UI", 11.25F)
        Label1.Location = New System.Drawing.Point(48, 53)
        Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(60, 18)
        Label1.TabIndex = 1
        Label1.Text = "Down:"
        Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        ' 
        ' Label2
        ' 
        Label2.Font = New System.Drawing.Font("Segoe UI", 11.25F)
        Label2.Location = New System.Drawing.Point(41, 23)
        Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(67, 18)
        Label2.TabIndex = 1
        Label2.Text = "Across:"
        Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Font = New System.Drawing.Font("Segoe UI", 11.25F)
        Label3.Location = New System.Drawing.Point(189, 57)
        Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(109, 20)
        Label3.TabIndex = 2
        Label3.Text = "Cards Per Page:"
        ' 
        ' lblPerPage
        ' 
        lblPerPage.Font = New System.Drawing.Font("Segoe UI", 11.25F)
        lblPerPage.Location = New System.Drawing.Point(291, 57)
        lblPerPage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        lblPerPage.Name = "lblPerPage"
        lblPerPage.Size = New System.Drawing.Size(45, 25)
        lblPerPage.TabIndex = 3
        lblPerPage.Text = "0"
        lblPerPage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        ' 
        ' cmdOK
        ' 
        cmdOK.Font = New System.Drawing.Font("Segoe UI", 11.25F)
        cmdOK.Location = New System.Drawing.Point(371, 201)
        cmdOK.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        cmdOK.Name = "cmdOK"
        cmdOK.Size = New System.Drawing.Size(72, 33)
        cmdOK.TabIndex = 4
        cmdOK.Text = "Ok"
        cmdOK.UseVisualStyleBackColor = True
        ' 
        ' Label4
        ' 
        Label4.Font = New System.Drawing.Font("Segoe UI", 11.25F)
        Label4.Location = New System.Drawing.Point(41, 104)
        Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(67, 18)
        Label4.TabIndex = 2
        Label4.Text = "Margin:"
        Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        ' 
        ' NUDMargin
        ' 
        NUDMargin.Font = New System.Drawing.Font("Segoe UI", 11.25F)
        NUDMargin.Location = New System.Drawing.Point(113, 102)
        NUDMargin.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        NUDMargin.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        NUDMargin.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        NUDMargin.Name = "NUDMargin"
        NUDMargin.Size = New System.Drawing.Size(58, 27)
        NUDMargin.TabIndex = 0
        NUDMargin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ToolTip1.SetToolTip(NUDMargin, "Number of pixels to use as a margin")
        NUDMargin.Value = New Decimal(New Integer() {10, 0, 0, 0})
        ' 
        ' cmbFont
        ' 
        cmbFont.Font = New System.Drawing.Font("Segoe UI", 11.25F)
        cmbFont.FormattingEnabled = True
        cmbFont.Location = New System.Drawing.Point(113, 143)
        cmbFont.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        cmbFont.Name = "cmbFont"
        cmbFont.Size = New System.Drawing.Size(182, 28)
        cmbFont.TabIndex = 5
        ' 
        ' cmbFontSize
        ' 
        cmbFontSize.Font = New System.Drawing.Font("Segoe UI", 11.25F)
        cmbFontSize.FormattingEnabled = True
        cmbFontSize.Location = New System.Drawing.Point(320, 143)
        cmbFontSize.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        cmbFontSize.Name = "cmbFontSize"
        cmbFontSize.Size = New System.Drawing.Size(79, 28)
        cmbFontSize.TabIndex = 6
        ' 
        ' Label5
        ' 
        Label5.Font = New System.Drawing.Font("Segoe UI", 11.25F)
        Label5.Location = New System.Drawing.Point(41, 147)
        Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(67, 18)
        Label5.TabIndex = 2
        Label5.Text = "Font:"
        Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        ' 
        ' frmIndexCards
        ' 
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        ClientSize = New System.Drawing.Size(453, 246)
        Controls.Add(cmbFontSize)
        Controls.Add(cmbFont)
        Controls.Add(cmdOK)
        Controls.Add(lblPerPage)
        Controls.Add(Label5)
        Controls.Add(Label4)
        Controls.Add(Label3)
        Controls.Add(Label2)
        Controls.Add(Label1)
        Controls.Add(NUDMargin)
        Controls.Add(NUDAcross)
        Controls.Add(NUDDown)
        Font = New System.Drawing.Font("Segoe UI", 10F)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        MaximizeBox = False
        Name = "frmIndexCards"
        StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Text = "Index Cards"
        CType(NUDDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(NUDAcross, System.ComponentModel.ISupportInitialize).EndInit()
        CType(NUDMargin, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents NUDDown As NumericUpDown
    Friend WithEvents NUDAcross As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblPerPage As Label
    Friend WithEvents cmdOK As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label4 As Label
    Friend WithEvents NUDMargin As NumericUpDown
    Friend WithEvents cmbFont As ComboBox
    Friend WithEvents cmbFontSize As ComboBox
    Friend WithEvents Label5 As Label
End Class
