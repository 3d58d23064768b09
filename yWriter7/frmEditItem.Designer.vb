<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditItem
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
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
	Public WithEvents txtTags As System.Windows.Forms.TextBox
	Public WithEvents txtDesc As System.Windows.Forms.RichTextBox
	Public WithEvents txtTitle As System.Windows.Forms.TextBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditItem))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdSelectImage = New System.Windows.Forms.Button
		Me.txtAKA = New System.Windows.Forms.TextBox
		Me.txtTags = New System.Windows.Forms.TextBox
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.txtDesc = New System.Windows.Forms.RichTextBox
		Me.txtTitle = New System.Windows.Forms.TextBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Image1 = New System.Windows.Forms.PictureBox
		Me.TabControl1 = New LibLorbetoControls.clsTabControl
		Me.TabPage1 = New System.Windows.Forms.TabPage
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
		Me.TabImage = New System.Windows.Forms.TabPage
		Me.cmdClearPic = New System.Windows.Forms.Button
		Me.Picture1 = New System.Windows.Forms.PictureBox
		Me.txtImageFile = New System.Windows.Forms.TextBox
		Me.Image2 = New System.Windows.Forms.PictureBox
		Me.lblImageData = New System.Windows.Forms.Label
		CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TabControl1.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.TabImage.SuspendLayout()
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Image2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'cmdSelectImage
		'
		Me.cmdSelectImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdSelectImage.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelectImage.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelectImage.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelectImage.Location = New System.Drawing.Point(519, 19)
		Me.cmdSelectImage.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.cmdSelectImage.Name = "cmdSelectImage"
		Me.cmdSelectImage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelectImage.Size = New System.Drawing.Size(100, 51)
		Me.cmdSelectImage.TabIndex = 27
		Me.cmdSelectImage.Text = "Select"
		Me.ToolTip1.SetToolTip(Me.cmdSelectImage, "I recommend a size no larger than 300-400 pixels wide. Huge images will be slow t" & _
				"o load and should be resampled first.")
		Me.cmdSelectImage.UseVisualStyleBackColor = True
		'
		'txtAKA
		'
		Me.txtAKA.AcceptsReturn = True
		Me.txtAKA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtAKA.BackColor = System.Drawing.SystemColors.Window
		Me.txtAKA.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtAKA.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtAKA.Location = New System.Drawing.Point(101, 40)
		Me.txtAKA.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.txtAKA.MaxLength = 0
		Me.txtAKA.Name = "txtAKA"
		Me.txtAKA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtAKA.Size = New System.Drawing.Size(546, 25)
		Me.txtAKA.TabIndex = 1
		Me.ToolTip1.SetToolTip(Me.txtAKA, "Also known as. Separate with ;")
		'
		'txtTags
		'
		Me.txtTags.AcceptsReturn = True
		Me.txtTags.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtTags.BackColor = System.Drawing.SystemColors.Window
		Me.txtTags.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTags.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTags.Location = New System.Drawing.Point(101, 304)
		Me.txtTags.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.txtTags.MaxLength = 0
		Me.txtTags.Name = "txtTags"
		Me.txtTags.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTags.Size = New System.Drawing.Size(546, 25)
		Me.txtTags.TabIndex = 3
		Me.ToolTip1.SetToolTip(Me.txtTags, "Separate with ;")
		'
		'cmdOK
		'
		Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(603, 401)
		Me.cmdOK.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(141, 57)
		Me.cmdOK.TabIndex = 5
		Me.cmdOK.Text = "Ok"
		Me.cmdOK.UseVisualStyleBackColor = True
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(54, 402)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(147, 57)
		Me.cmdCancel.TabIndex = 4
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'txtDesc
		'
		Me.txtDesc.AcceptsTab = True
		Me.txtDesc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtDesc.BackColor = System.Drawing.SystemColors.Window
		Me.txtDesc.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDesc.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDesc.Location = New System.Drawing.Point(101, 75)
		Me.txtDesc.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.txtDesc.MaxLength = 0
		Me.txtDesc.Name = "txtDesc"
		Me.txtDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDesc.Size = New System.Drawing.Size(546, 219)
		Me.txtDesc.TabIndex = 2
		Me.txtDesc.Text = ""
		'
		'txtTitle
		'
		Me.txtTitle.AcceptsReturn = True
		Me.txtTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtTitle.BackColor = System.Drawing.SystemColors.Window
		Me.txtTitle.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTitle.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTitle.Location = New System.Drawing.Point(101, 5)
		Me.txtTitle.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.txtTitle.MaxLength = 0
		Me.txtTitle.Name = "txtTitle"
		Me.txtTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTitle.Size = New System.Drawing.Size(546, 25)
		Me.txtTitle.TabIndex = 0
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(4, 299)
		Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(89, 35)
		Me.Label3.TabIndex = 8
		Me.Label3.Text = "Tags:"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(4, 35)
		Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(89, 35)
		Me.Label4.TabIndex = 5
		Me.Label4.Text = "AKA:"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(4, 70)
		Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.Padding = New System.Windows.Forms.Padding(8, 7, 0, 0)
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(89, 229)
		Me.Label2.TabIndex = 6
		Me.Label2.Text = "Description:"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(4, 0)
		Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(89, 35)
		Me.Label1.TabIndex = 5
		Me.Label1.Text = "Title:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Image1
		'
		Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Image1.Image = My.Resources.Resources.yw_Item
		Me.Image1.Location = New System.Drawing.Point(15, 23)
		Me.Image1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.Image1.Name = "Image1"
		Me.Image1.Size = New System.Drawing.Size(32, 32)
		Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.Image1.TabIndex = 3
		Me.Image1.TabStop = False
		'
		'TabControl1
		'
		Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TabControl1.Controls.Add(Me.TabPage1)
		Me.TabControl1.Controls.Add(Me.TabImage)
		Me.TabControl1.Location = New System.Drawing.Point(76, 19)
		Me.TabControl1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabControl1.Name = "TabControl1"
		Me.TabControl1.SelectedIndex = 0
		Me.TabControl1.Size = New System.Drawing.Size(667, 374)
		Me.TabControl1.TabIndex = 4
		'
		'TabPage1
		'
		Me.TabPage1.Controls.Add(Me.TableLayoutPanel1)
		Me.TabPage1.Location = New System.Drawing.Point(4, 26)
		Me.TabPage1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabPage1.Size = New System.Drawing.Size(659, 344)
		Me.TabPage1.TabIndex = 0
		Me.TabPage1.Text = "Details"
		Me.TabPage1.UseVisualStyleBackColor = True
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.ColumnCount = 2
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Controls.Add(Me.txtTags, 1, 3)
		Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 3)
		Me.TableLayoutPanel1.Controls.Add(Me.txtDesc, 1, 2)
		Me.TableLayoutPanel1.Controls.Add(Me.txtTitle, 1, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.txtAKA, 1, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 2)
		Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 1)
		Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(4, 5)
		Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 4
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(651, 334)
		Me.TableLayoutPanel1.TabIndex = 3
		'
		'TabImage
		'
		Me.TabImage.Controls.Add(Me.cmdClearPic)
		Me.TabImage.Controls.Add(Me.Picture1)
		Me.TabImage.Controls.Add(Me.txtImageFile)
		Me.TabImage.Controls.Add(Me.cmdSelectImage)
		Me.TabImage.Controls.Add(Me.Image2)
		Me.TabImage.Controls.Add(Me.lblImageData)
		Me.TabImage.Location = New System.Drawing.Point(4, 26)
		Me.TabImage.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabImage.Name = "TabImage"
		Me.TabImage.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabImage.Size = New System.Drawing.Size(659, 344)
		Me.TabImage.TabIndex = 1
		Me.TabImage.Text = "Picture"
		Me.TabImage.UseVisualStyleBackColor = True
		'
		'cmdClearPic
		'
		Me.cmdClearPic.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdClearPic.BackColor = System.Drawing.SystemColors.Control
		Me.cmdClearPic.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdClearPic.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdClearPic.Location = New System.Drawing.Point(519, 78)
		Me.cmdClearPic.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.cmdClearPic.Name = "cmdClearPic"
		Me.cmdClearPic.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdClearPic.Size = New System.Drawing.Size(100, 51)
		Me.cmdClearPic.TabIndex = 32
		Me.cmdClearPic.Text = "Clear"
		Me.cmdClearPic.UseVisualStyleBackColor = True
		'
		'Picture1
		'
		Me.Picture1.BackColor = System.Drawing.SystemColors.Control
		Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picture1.Location = New System.Drawing.Point(391, 51)
		Me.Picture1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.Picture1.Name = "Picture1"
		Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture1.Size = New System.Drawing.Size(62, 49)
		Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.Picture1.TabIndex = 29
		Me.Picture1.TabStop = False
		Me.Picture1.Visible = False
		'
		'txtImageFile
		'
		Me.txtImageFile.AcceptsReturn = True
		Me.txtImageFile.BackColor = System.Drawing.SystemColors.Window
		Me.txtImageFile.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtImageFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtImageFile.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtImageFile.Location = New System.Drawing.Point(72, 51)
		Me.txtImageFile.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.txtImageFile.MaxLength = 0
		Me.txtImageFile.Name = "txtImageFile"
		Me.txtImageFile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtImageFile.Size = New System.Drawing.Size(215, 20)
		Me.txtImageFile.TabIndex = 28
		Me.txtImageFile.Visible = False
		'
		'Image2
		'
		Me.Image2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Image2.Location = New System.Drawing.Point(391, 133)
		Me.Image2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.Image2.Name = "Image2"
		Me.Image2.Size = New System.Drawing.Size(98, 74)
		Me.Image2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.Image2.TabIndex = 31
		Me.Image2.TabStop = False
		'
		'lblImageData
		'
		Me.lblImageData.BackColor = System.Drawing.SystemColors.Control
		Me.lblImageData.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblImageData.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblImageData.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblImageData.Location = New System.Drawing.Point(298, 19)
		Me.lblImageData.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblImageData.Name = "lblImageData"
		Me.lblImageData.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblImageData.Size = New System.Drawing.Size(157, 28)
		Me.lblImageData.TabIndex = 30
		Me.lblImageData.Visible = False
		'
		'frmEditItem
		'
		Me.AcceptButton = Me.cmdOK
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(762, 472)
		Me.Controls.Add(Me.TabControl1)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.Image1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.DoubleBuffered = True
		Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.MinimumSize = New System.Drawing.Size(526, 389)
		Me.Name = "frmEditItem"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Item"
		CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TabControl1.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.TableLayoutPanel1.PerformLayout()
		Me.TabImage.ResumeLayout(False)
		Me.TabImage.PerformLayout()
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Image2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents TabControl1 As LibLorbetoControls.clsTabControl
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents TabImage As System.Windows.Forms.TabPage
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Public WithEvents txtImageFile As System.Windows.Forms.TextBox
	Public WithEvents cmdSelectImage As System.Windows.Forms.Button
	Public WithEvents Image2 As System.Windows.Forms.PictureBox
	Public WithEvents lblImageData As System.Windows.Forms.Label
	Public WithEvents cmdClearPic As System.Windows.Forms.Button
	Public WithEvents txtAKA As System.Windows.Forms.TextBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
#End Region
End Class
