<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjectWizard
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
	Public WithEvents lblPath As System.Windows.Forms.Label
	Public WithEvents lblTitle As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents cmdPickPath As System.Windows.Forms.Button
	Public WithEvents txtProjectpath As System.Windows.Forms.TextBox
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents cmdBack As System.Windows.Forms.Button
	Public WithEvents txtAuthor As System.Windows.Forms.TextBox
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents txtProjTitle As System.Windows.Forms.TextBox
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.	
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.txtProjTitle = New System.Windows.Forms.TextBox
		Me.lblPath = New System.Windows.Forms.Label
		Me.lblTitle = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.cmdPickPath = New System.Windows.Forms.Button
		Me.txtProjectpath = New System.Windows.Forms.TextBox
		Me.Label10 = New System.Windows.Forms.Label
		Me.cmdBack = New System.Windows.Forms.Button
		Me.txtAuthor = New System.Windows.Forms.TextBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdNext = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.TabControl1 = New LibLorbetoControls.clsTabControl
		Me.TabPage1 = New System.Windows.Forms.TabPage
		Me.TabPage2 = New System.Windows.Forms.TabPage
		Me.Label4 = New System.Windows.Forms.Label
		Me.TabPage3 = New System.Windows.Forms.TabPage
		Me.Label7 = New System.Windows.Forms.Label
		Me.TabPage4 = New System.Windows.Forms.TabPage
		Me.Label3 = New System.Windows.Forms.Label
		Me.TabPage5 = New System.Windows.Forms.TabPage
		Me.lblAuthor = New System.Windows.Forms.Label
		Me.TabControl1.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		Me.TabPage2.SuspendLayout()
		Me.TabPage3.SuspendLayout()
		Me.TabPage4.SuspendLayout()
		Me.TabPage5.SuspendLayout()
		Me.SuspendLayout()
		'
		'txtProjTitle
		'
		Me.txtProjTitle.AcceptsReturn = True
		Me.txtProjTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtProjTitle.BackColor = System.Drawing.SystemColors.Window
		Me.txtProjTitle.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtProjTitle.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtProjTitle.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtProjTitle.Location = New System.Drawing.Point(30, 200)
		Me.txtProjTitle.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.txtProjTitle.MaxLength = 0
		Me.txtProjTitle.Name = "txtProjTitle"
		Me.txtProjTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtProjTitle.Size = New System.Drawing.Size(801, 20)
		Me.txtProjTitle.TabIndex = 17
		Me.ToolTip1.SetToolTip(Me.txtProjTitle, "Enter your project title here")
		'
		'lblPath
		'
		Me.lblPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblPath.BackColor = System.Drawing.Color.Transparent
		Me.lblPath.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPath.Font = New System.Drawing.Font("Segoe UI", 12.0!)
		Me.lblPath.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPath.Location = New System.Drawing.Point(13, 158)
		Me.lblPath.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblPath.Name = "lblPath"
		Me.lblPath.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPath.Size = New System.Drawing.Size(842, 78)
		Me.lblPath.TabIndex = 22
		Me.lblPath.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblTitle
		'
		Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblTitle.BackColor = System.Drawing.Color.Transparent
		Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 12.0!)
		Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTitle.Location = New System.Drawing.Point(9, 65)
		Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblTitle.Name = "lblTitle"
		Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTitle.Size = New System.Drawing.Size(847, 30)
		Me.lblTitle.TabIndex = 20
		Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label2
		'
		Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Segoe UI", 12.0!)
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(8, 340)
		Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(847, 79)
		Me.Label2.TabIndex = 18
		Me.Label2.Text = "When you click 'Finish' you will see a blank project window. There, you can add o" & _
			"ne or more chapter files and start creating scenes. You might also like to set t" & _
			"he autobackup method in the Tools menu."
		'
		'cmdPickPath
		'
		Me.cmdPickPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdPickPath.BackColor = System.Drawing.SystemColors.Control
		Me.cmdPickPath.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPickPath.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPickPath.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPickPath.Location = New System.Drawing.Point(774, 258)
		Me.cmdPickPath.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.cmdPickPath.Name = "cmdPickPath"
		Me.cmdPickPath.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPickPath.Size = New System.Drawing.Size(82, 35)
		Me.cmdPickPath.TabIndex = 19
		Me.cmdPickPath.Text = ". . ."
		Me.cmdPickPath.UseVisualStyleBackColor = True
		'
		'txtProjectpath
		'
		Me.txtProjectpath.AcceptsReturn = True
		Me.txtProjectpath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtProjectpath.BackColor = System.Drawing.SystemColors.Window
		Me.txtProjectpath.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtProjectpath.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtProjectpath.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtProjectpath.Location = New System.Drawing.Point(9, 215)
		Me.txtProjectpath.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.txtProjectpath.MaxLength = 0
		Me.txtProjectpath.Name = "txtProjectpath"
		Me.txtProjectpath.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtProjectpath.Size = New System.Drawing.Size(845, 20)
		Me.txtProjectpath.TabIndex = 1
		'
		'Label10
		'
		Me.Label10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(9, 96)
		Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(847, 100)
		Me.Label10.TabIndex = 14
		Me.Label10.Text = "The folder you specify must be EMPTY. If you need to create one, click the [...] " & _
			"button and use the 'New Folder' option on the dialog"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'cmdBack
		'
		Me.cmdBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdBack.AutoSize = True
		Me.cmdBack.BackColor = System.Drawing.SystemColors.Control
		Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdBack.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdBack.Font = New System.Drawing.Font("Segoe UI", 12.0!)
		Me.cmdBack.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdBack.Location = New System.Drawing.Point(18, 550)
		Me.cmdBack.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.cmdBack.Name = "cmdBack"
		Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdBack.Size = New System.Drawing.Size(152, 58)
		Me.cmdBack.TabIndex = 2
		Me.cmdBack.Text = "<< Back"
		Me.cmdBack.UseVisualStyleBackColor = True
		'
		'txtAuthor
		'
		Me.txtAuthor.AcceptsReturn = True
		Me.txtAuthor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtAuthor.BackColor = System.Drawing.SystemColors.Window
		Me.txtAuthor.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtAuthor.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtAuthor.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtAuthor.Location = New System.Drawing.Point(85, 167)
		Me.txtAuthor.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.txtAuthor.MaxLength = 0
		Me.txtAuthor.Name = "txtAuthor"
		Me.txtAuthor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtAuthor.Size = New System.Drawing.Size(716, 20)
		Me.txtAuthor.TabIndex = 0
		'
		'Label5
		'
		Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(4, 95)
		Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(856, 42)
		Me.Label5.TabIndex = 12
		Me.Label5.Text = "E.g. 'Jane Doe'"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label8
		'
		Me.Label8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(4, 83)
		Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(860, 44)
		Me.Label8.TabIndex = 11
		Me.Label8.Text = "E.g. 'Hal Junior #450 - Once more unto the well'"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.AutoSize = True
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdCancel.Font = New System.Drawing.Font("Segoe UI", 12.0!)
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(580, 550)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(141, 58)
		Me.cmdCancel.TabIndex = 3
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'cmdNext
		'
		Me.cmdNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdNext.AutoSize = True
		Me.cmdNext.BackColor = System.Drawing.SystemColors.Control
		Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNext.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdNext.Font = New System.Drawing.Font("Segoe UI", 12.0!)
		Me.cmdNext.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdNext.Location = New System.Drawing.Point(748, 550)
		Me.cmdNext.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNext.Size = New System.Drawing.Size(141, 58)
		Me.cmdNext.TabIndex = 4
		Me.cmdNext.Text = "Next >>"
		Me.cmdNext.UseVisualStyleBackColor = True
		'
		'Label1
		'
		Me.Label1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!)
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(18, 173)
		Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(822, 164)
		Me.Label1.TabIndex = 6
		Me.Label1.Text = "This wizard will help you set up a yWriter project. Fill in the required fields a" & _
			"nd click Next to progress through the wizard. At the end, click Finish."
		'
		'TabControl1
		'
		Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TabControl1.Controls.Add(Me.TabPage1)
		Me.TabControl1.Controls.Add(Me.TabPage2)
		Me.TabControl1.Controls.Add(Me.TabPage3)
		Me.TabControl1.Controls.Add(Me.TabPage4)
		Me.TabControl1.Controls.Add(Me.TabPage5)
		Me.TabControl1.Location = New System.Drawing.Point(12, 19)
		Me.TabControl1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabControl1.Name = "TabControl1"
		Me.TabControl1.SelectedIndex = 0
		Me.TabControl1.Size = New System.Drawing.Size(877, 505)
		Me.TabControl1.TabIndex = 17
		'
		'TabPage1
		'
		Me.TabPage1.Controls.Add(Me.Label1)
		Me.TabPage1.Location = New System.Drawing.Point(4, 30)
		Me.TabPage1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabPage1.Size = New System.Drawing.Size(869, 471)
		Me.TabPage1.TabIndex = 0
		Me.TabPage1.Text = "Welcome"
		Me.TabPage1.UseVisualStyleBackColor = True
		'
		'TabPage2
		'
		Me.TabPage2.Controls.Add(Me.Label4)
		Me.TabPage2.Controls.Add(Me.txtProjTitle)
		Me.TabPage2.Controls.Add(Me.Label8)
		Me.TabPage2.Location = New System.Drawing.Point(4, 30)
		Me.TabPage2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabPage2.Name = "TabPage2"
		Me.TabPage2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabPage2.Size = New System.Drawing.Size(869, 471)
		Me.TabPage2.TabIndex = 1
		Me.TabPage2.Text = "Step 1"
		Me.TabPage2.UseVisualStyleBackColor = True
		'
		'Label4
		'
		Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label4.Font = New System.Drawing.Font("Arial", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.Location = New System.Drawing.Point(0, 12)
		Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(865, 78)
		Me.Label4.TabIndex = 18
		Me.Label4.Text = "Please enter the project title"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'TabPage3
		'
		Me.TabPage3.Controls.Add(Me.Label5)
		Me.TabPage3.Controls.Add(Me.Label7)
		Me.TabPage3.Controls.Add(Me.txtAuthor)
		Me.TabPage3.Location = New System.Drawing.Point(4, 30)
		Me.TabPage3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabPage3.Name = "TabPage3"
		Me.TabPage3.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabPage3.Size = New System.Drawing.Size(869, 471)
		Me.TabPage3.TabIndex = 2
		Me.TabPage3.Text = "Step 2"
		Me.TabPage3.UseVisualStyleBackColor = True
		'
		'Label7
		'
		Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label7.Font = New System.Drawing.Font("Arial", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.Location = New System.Drawing.Point(0, 0)
		Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(865, 110)
		Me.Label7.TabIndex = 19
		Me.Label7.Text = "Next, please enter the author's name"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'TabPage4
		'
		Me.TabPage4.Controls.Add(Me.Label10)
		Me.TabPage4.Controls.Add(Me.Label3)
		Me.TabPage4.Controls.Add(Me.cmdPickPath)
		Me.TabPage4.Controls.Add(Me.txtProjectpath)
		Me.TabPage4.Location = New System.Drawing.Point(4, 30)
		Me.TabPage4.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabPage4.Name = "TabPage4"
		Me.TabPage4.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabPage4.Size = New System.Drawing.Size(869, 471)
		Me.TabPage4.TabIndex = 3
		Me.TabPage4.Text = "Step 3"
		Me.TabPage4.UseVisualStyleBackColor = True
		'
		'Label3
		'
		Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label3.Font = New System.Drawing.Font("Arial", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(0, 5)
		Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(865, 110)
		Me.Label3.TabIndex = 20
		Me.Label3.Text = "Now specify your project folder"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'TabPage5
		'
		Me.TabPage5.Controls.Add(Me.lblPath)
		Me.TabPage5.Controls.Add(Me.Label2)
		Me.TabPage5.Controls.Add(Me.lblAuthor)
		Me.TabPage5.Controls.Add(Me.lblTitle)
		Me.TabPage5.Location = New System.Drawing.Point(4, 30)
		Me.TabPage5.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabPage5.Name = "TabPage5"
		Me.TabPage5.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.TabPage5.Size = New System.Drawing.Size(869, 471)
		Me.TabPage5.TabIndex = 4
		Me.TabPage5.Text = "Finished"
		Me.TabPage5.UseVisualStyleBackColor = True
		'
		'lblAuthor
		'
		Me.lblAuthor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblAuthor.BackColor = System.Drawing.Color.Transparent
		Me.lblAuthor.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAuthor.Font = New System.Drawing.Font("Segoe UI", 12.0!)
		Me.lblAuthor.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblAuthor.Location = New System.Drawing.Point(9, 111)
		Me.lblAuthor.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblAuthor.Name = "lblAuthor"
		Me.lblAuthor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAuthor.Size = New System.Drawing.Size(847, 30)
		Me.lblAuthor.TabIndex = 20
		Me.lblAuthor.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'frmProjectWizard
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(906, 626)
		Me.Controls.Add(Me.TabControl1)
		Me.Controls.Add(Me.cmdBack)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdNext)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.DoubleBuffered = True
		Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.MinimumSize = New System.Drawing.Size(861, 638)
		Me.Name = "frmProjectWizard"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Welcome to the yWriter setup wizard"
		Me.TabControl1.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		Me.TabPage2.ResumeLayout(False)
		Me.TabPage2.PerformLayout()
		Me.TabPage3.ResumeLayout(False)
		Me.TabPage3.PerformLayout()
		Me.TabPage4.ResumeLayout(False)
		Me.TabPage4.PerformLayout()
		Me.TabPage5.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents TabControl1 As LibLorbetoControls.clsTabControl
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents lblAuthor As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
#End Region
End Class
