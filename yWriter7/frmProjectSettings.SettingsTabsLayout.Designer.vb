Partial Class frmProjectSettings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjectSettings))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblDeadlineStart4 = New System.Windows.Forms.Label()
        Me.lblDeadlineEnd0 = New System.Windows.Forms.Label()
        Me.lblDeadlineEnd1 = New System.Windows.Forms.Label()
        Me.lblDeadlineEnd2 = New System.Windows.Forms.Label()
        Me.lblDeadlineEnd3 = New System.Windows.Forms.Label()
        Me.lblDeadlineEnd4 = New System.Windows.Forms.Label()
        Me.lblDeadlineStart0 = New System.Windows.Forms.Label()
        Me.lblDeadlineStart1 = New System.Windows.Forms.Label()
        Me.lblDeadlineStart2 = New System.Windows.Forms.Label()
        Me.lblDeadlineStart3 = New System.Windows.Forms.Label()
        Me.chkOverWrite = New System.Windows.Forms.CheckBox()
        Me.cmdLatex = New System.Windows.Forms.Button()
        Me.cmdSelectImage = New System.Windows.Forms.Button()
        Me.cmbLatexSceneDivider = New System.Windows.Forms.ComboBox()
        Me.cmdWriteCSS = New System.Windows.Forms.Button()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.txtDesc = New System.Windows.Forms.RichTextBox()
        Me._Label1_5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtBio = New System.Windows.Forms.RichTextBox()
        Me.txtAuthor = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.txtField0 = New System.Windows.Forms.TextBox()
        Me.txtField1 = New System.Windows.Forms.TextBox()
        Me.txtField2 = New System.Windows.Forms.TextBox()
        Me.txtField3 = New System.Windows.Forms.TextBox()
        Me.cmdDefault = New System.Windows.Forms.Button()
        Me._Label1_4 = New System.Windows.Forms.Label()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me._Label1_2 = New System.Windows.Forms.Label()
        Me._Label1_3 = New System.Windows.Forms.Label()
        Me.LblInstr = New System.Windows.Forms.Label()
        Me.lblFinish0 = New System.Windows.Forms.Label()
        Me.lblFinish1 = New System.Windows.Forms.Label()
        Me.lblFinish2 = New System.Windows.Forms.Label()
        Me.lblFinish3 = New System.Windows.Forms.Label()
        Me.lblFinish4 = New System.Windows.Forms.Label()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabControl1 = New LibLorbetoControls.clsTabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.PanelYWFormat = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.optYW7 = New System.Windows.Forms.RadioButton()
        Me.optYW6 = New System.Windows.Forms.RadioButton()
        Me.optYW5 = New System.Windows.Forms.RadioButton()
        Me.pnlPassword = New System.Windows.Forms.Panel()
        Me.chkSetPassword = New System.Windows.Forms.CheckBox()
        Me.lblPasswordCopy = New System.Windows.Forms.Label()
        Me.GroupBoxPW = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPasswordCopy = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.tabLatex = New System.Windows.Forms.TabPage()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cmdDefaultLatex = New System.Windows.Forms.Button()
        Me.cmdEditHeader = New System.Windows.Forms.Button()
        Me.txtLatexHeader = New System.Windows.Forms.TextBox()
        Me.chkNoLatexAuthor = New System.Windows.Forms.CheckBox()
        Me.chkSuppressLatexPageNumbers = New System.Windows.Forms.CheckBox()
        Me.chkLatexSuppressTitles = New System.Windows.Forms.CheckBox()
        Me.chkLatexSingleQuotes = New System.Windows.Forms.CheckBox()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.txtAppendToEbookExportPath = New System.Windows.Forms.TextBox()
        Me.chkHTMLUnicode = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbHTMLEncoding = New System.Windows.Forms.ComboBox()
        Me.cmbHtmlSceneDivider = New System.Windows.Forms.ComboBox()
        Me.tabRTF = New System.Windows.Forms.TabPage()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cmbRTFDivider = New System.Windows.Forms.ComboBox()
        Me.chkPlainTextMode = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbRTFEncoding = New System.Windows.Forms.ComboBox()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmbDocXDivider = New System.Windows.Forms.ComboBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.PanelYWFormat.SuspendLayout()
        Me.pnlPassword.SuspendLayout()
        Me.GroupBoxPW.SuspendLayout()
        Me.tabLatex.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.tabRTF.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDeadlineStart4
        '
        Me.lblDeadlineStart4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineStart4.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineStart4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineStart4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineStart4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineStart4.Location = New System.Drawing.Point(265, 269)
        Me.lblDeadlineStart4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDeadlineStart4.Name = "lblDeadlineStart4"
        Me.lblDeadlineStart4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineStart4.Size = New System.Drawing.Size(149, 28)
        Me.lblDeadlineStart4.TabIndex = 8
        Me.lblDeadlineStart4.Tag = "5"
        Me.lblDeadlineStart4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineStart4, "Project Deadline")
        '
        'lblDeadlineEnd0
        '
        Me.lblDeadlineEnd0.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineEnd0.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineEnd0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineEnd0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineEnd0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineEnd0.Location = New System.Drawing.Point(424, 125)
        Me.lblDeadlineEnd0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDeadlineEnd0.Name = "lblDeadlineEnd0"
        Me.lblDeadlineEnd0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineEnd0.Size = New System.Drawing.Size(149, 28)
        Me.lblDeadlineEnd0.TabIndex = 1
        Me.lblDeadlineEnd0.Tag = "1"
        Me.lblDeadlineEnd0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineEnd0, "Project Deadline")
        '
        'lblDeadlineEnd1
        '
        Me.lblDeadlineEnd1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineEnd1.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineEnd1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineEnd1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineEnd1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineEnd1.Location = New System.Drawing.Point(424, 162)
        Me.lblDeadlineEnd1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDeadlineEnd1.Name = "lblDeadlineEnd1"
        Me.lblDeadlineEnd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineEnd1.Size = New System.Drawing.Size(149, 28)
        Me.lblDeadlineEnd1.TabIndex = 3
        Me.lblDeadlineEnd1.Tag = "2"
        Me.lblDeadlineEnd1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineEnd1, "Project Deadline")
        '
        'lblDeadlineEnd2
        '
        Me.lblDeadlineEnd2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineEnd2.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineEnd2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineEnd2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineEnd2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineEnd2.Location = New System.Drawing.Point(424, 198)
        Me.lblDeadlineEnd2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDeadlineEnd2.Name = "lblDeadlineEnd2"
        Me.lblDeadlineEnd2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineEnd2.Size = New System.Drawing.Size(149, 28)
        Me.lblDeadlineEnd2.TabIndex = 5
        Me.lblDeadlineEnd2.Tag = "3"
        Me.lblDeadlineEnd2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineEnd2, "Project Deadline")
        '
        'lblDeadlineEnd3
        '
        Me.lblDeadlineEnd3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineEnd3.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineEnd3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineEnd3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineEnd3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineEnd3.Location = New System.Drawing.Point(424, 232)
        Me.lblDeadlineEnd3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDeadlineEnd3.Name = "lblDeadlineEnd3"
        Me.lblDeadlineEnd3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineEnd3.Size = New System.Drawing.Size(149, 28)
        Me.lblDeadlineEnd3.TabIndex = 7
        Me.lblDeadlineEnd3.Tag = "4"
        Me.lblDeadlineEnd3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineEnd3, "Project Deadline")
        '
        'lblDeadlineEnd4
        '
        Me.lblDeadlineEnd4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineEnd4.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineEnd4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineEnd4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineEnd4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineEnd4.Location = New System.Drawing.Point(424, 269)
        Me.lblDeadlineEnd4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDeadlineEnd4.Name = "lblDeadlineEnd4"
        Me.lblDeadlineEnd4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineEnd4.Size = New System.Drawing.Size(149, 28)
        Me.lblDeadlineEnd4.TabIndex = 9
        Me.lblDeadlineEnd4.Tag = "5"
        Me.lblDeadlineEnd4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineEnd4, "Project Deadline")
        '
        'lblDeadlineStart0
        '
        Me.lblDeadlineStart0.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineStart0.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineStart0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineStart0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineStart0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineStart0.Location = New System.Drawing.Point(265, 125)
        Me.lblDeadlineStart0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDeadlineStart0.Name = "lblDeadlineStart0"
        Me.lblDeadlineStart0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineStart0.Size = New System.Drawing.Size(149, 28)
        Me.lblDeadlineStart0.TabIndex = 0
        Me.lblDeadlineStart0.Tag = "1"
        Me.lblDeadlineStart0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineStart0, "Project Deadline")
        '
        'lblDeadlineStart1
        '
        Me.lblDeadlineStart1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineStart1.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineStart1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineStart1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineStart1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineStart1.Location = New System.Drawing.Point(265, 162)
        Me.lblDeadlineStart1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDeadlineStart1.Name = "lblDeadlineStart1"
        Me.lblDeadlineStart1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineStart1.Size = New System.Drawing.Size(149, 28)
        Me.lblDeadlineStart1.TabIndex = 2
        Me.lblDeadlineStart1.Tag = "2"
        Me.lblDeadlineStart1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineStart1, "Project Deadline")
        '
        'lblDeadlineStart2
        '
        Me.lblDeadlineStart2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineStart2.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineStart2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineStart2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineStart2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineStart2.Location = New System.Drawing.Point(265, 198)
        Me.lblDeadlineStart2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDeadlineStart2.Name = "lblDeadlineStart2"
        Me.lblDeadlineStart2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineStart2.Size = New System.Drawing.Size(149, 28)
        Me.lblDeadlineStart2.TabIndex = 4
        Me.lblDeadlineStart2.Tag = "3"
        Me.lblDeadlineStart2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineStart2, "Project Deadline")
        '
        'lblDeadlineStart3
        '
        Me.lblDeadlineStart3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineStart3.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineStart3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineStart3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineStart3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineStart3.Location = New System.Drawing.Point(265, 232)
        Me.lblDeadlineStart3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDeadlineStart3.Name = "lblDeadlineStart3"
        Me.lblDeadlineStart3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineStart3.Size = New System.Drawing.Size(149, 28)
        Me.lblDeadlineStart3.TabIndex = 6
        Me.lblDeadlineStart3.Tag = "4"
        Me.lblDeadlineStart3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineStart3, "Project Deadline")
        '
        'chkOverWrite
        '
        Me.chkOverWrite.AutoSize = True
        Me.chkOverWrite.Location = New System.Drawing.Point(40, 18)
        Me.chkOverWrite.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOverWrite.Name = "chkOverWrite"
        Me.chkOverWrite.Size = New System.Drawing.Size(208, 24)
        Me.chkOverWrite.TabIndex = 0
        Me.chkOverWrite.Text = "Always overwrite on export"
        Me.ToolTip1.SetToolTip(Me.chkOverWrite, "When ticked, yWriter won't ask if you want to overwrite existing files when you e" &
        "xport.")
        Me.chkOverWrite.UseVisualStyleBackColor = True
        '
        'cmdLatex
        '
        Me.cmdLatex.Location = New System.Drawing.Point(351, 72)
        Me.cmdLatex.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdLatex.Name = "cmdLatex"
        Me.cmdLatex.Size = New System.Drawing.Size(45, 40)
        Me.cmdLatex.TabIndex = 3
        Me.cmdLatex.Text = "?"
        Me.ToolTip1.SetToolTip(Me.cmdLatex, "LaTeX help")
        Me.cmdLatex.UseVisualStyleBackColor = True
        '
        'cmdSelectImage
        '
        Me.cmdSelectImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSelectImage.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectImage.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectImage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectImage.Location = New System.Drawing.Point(670, 27)
        Me.cmdSelectImage.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSelectImage.Name = "cmdSelectImage"
        Me.cmdSelectImage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectImage.Size = New System.Drawing.Size(60, 27)
        Me.cmdSelectImage.TabIndex = 23
        Me.cmdSelectImage.Text = ".  .  ."
        Me.ToolTip1.SetToolTip(Me.cmdSelectImage, "I recommend a size no larger than 300-400 pixels wide. Huge images will be slow t" &
        "o load and should be resampled first.")
        Me.cmdSelectImage.UseVisualStyleBackColor = True
        '
        'cmbLatexSceneDivider
        '
        Me.cmbLatexSceneDivider.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbLatexSceneDivider.FormattingEnabled = True
        Me.cmbLatexSceneDivider.Items.AddRange(New Object() {"", "*", "* * *", "#", "\begin{center} \includegraphics[width=0.6in]{SceneSepLine.png} \par \hbox{} \end{center}", "\begin{center} \includegraphics[width=0.6in]{SceneSepDash.png} \par \hbox{} \end{center}"})
        Me.cmbLatexSceneDivider.Location = New System.Drawing.Point(213, 102)
        Me.cmbLatexSceneDivider.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbLatexSceneDivider.Name = "cmbLatexSceneDivider"
        Me.cmbLatexSceneDivider.Size = New System.Drawing.Size(590, 28)
        Me.cmbLatexSceneDivider.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.cmbLatexSceneDivider, "You can include Latex code here if you wrap it in <TEX and /TEX> tags")
        '
        'cmdWriteCSS
        '
        Me.cmdWriteCSS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdWriteCSS.BackColor = System.Drawing.SystemColors.Control
        Me.cmdWriteCSS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdWriteCSS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdWriteCSS.Location = New System.Drawing.Point(264, 197)
        Me.cmdWriteCSS.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdWriteCSS.Name = "cmdWriteCSS"
        Me.cmdWriteCSS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdWriteCSS.Size = New System.Drawing.Size(288, 30)
        Me.cmdWriteCSS.TabIndex = 0
        Me.cmdWriteCSS.Text = "Create a project.css file"
        Me.ToolTip1.SetToolTip(Me.cmdWriteCSS, "A project.css file allows you to override the appearance of your ebook")
        Me.cmdWriteCSS.UseVisualStyleBackColor = True
        '
        'txtTitle
        '
        Me.txtTitle.AcceptsReturn = True
        Me.txtTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTitle.Location = New System.Drawing.Point(191, 20)
        Me.txtTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTitle.MaxLength = 0
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTitle.Size = New System.Drawing.Size(545, 27)
        Me.txtTitle.TabIndex = 0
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
        Me.txtDesc.Location = New System.Drawing.Point(191, 65)
        Me.txtDesc.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDesc.MaxLength = 0
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDesc.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtDesc.Size = New System.Drawing.Size(545, 313)
        Me.txtDesc.TabIndex = 1
        Me.txtDesc.Text = ""
        '
        '_Label1_5
        '
        Me._Label1_5.AutoSize = True
        Me._Label1_5.BackColor = System.Drawing.Color.Transparent
        Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_5.Location = New System.Drawing.Point(142, 23)
        Me._Label1_5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_5.Name = "_Label1_5"
        Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_5.Size = New System.Drawing.Size(41, 20)
        Me._Label1_5.TabIndex = 36
        Me._Label1_5.Text = "Title:"
        Me._Label1_5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(92, 70)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(88, 20)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Description:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBio
        '
        Me.txtBio.AcceptsTab = True
        Me.txtBio.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBio.BackColor = System.Drawing.SystemColors.Window
        Me.txtBio.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBio.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBio.Location = New System.Drawing.Point(163, 65)
        Me.txtBio.Margin = New System.Windows.Forms.Padding(4)
        Me.txtBio.MaxLength = 0
        Me.txtBio.Name = "txtBio"
        Me.txtBio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBio.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtBio.Size = New System.Drawing.Size(620, 347)
        Me.txtBio.TabIndex = 1
        Me.txtBio.Text = ""
        '
        'txtAuthor
        '
        Me.txtAuthor.AcceptsReturn = True
        Me.txtAuthor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAuthor.BackColor = System.Drawing.SystemColors.Window
        Me.txtAuthor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAuthor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAuthor.Location = New System.Drawing.Point(163, 20)
        Me.txtAuthor.Margin = New System.Windows.Forms.Padding(4)
        Me.txtAuthor.MaxLength = 0
        Me.txtAuthor.Name = "txtAuthor"
        Me.txtAuthor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAuthor.Size = New System.Drawing.Size(620, 27)
        Me.txtAuthor.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(55, 70)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(83, 20)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "Author Bio:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(86, 23)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(57, 20)
        Me.Label4.TabIndex = 40
        Me.Label4.Text = "Author:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(15, 542)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(102, 52)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Location = New System.Drawing.Point(752, 542)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(105, 52)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'txtField0
        '
        Me.txtField0.AcceptsReturn = True
        Me.txtField0.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtField0.BackColor = System.Drawing.SystemColors.Window
        Me.txtField0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtField0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtField0.Location = New System.Drawing.Point(202, 40)
        Me.txtField0.Margin = New System.Windows.Forms.Padding(4)
        Me.txtField0.MaxLength = 10
        Me.txtField0.Name = "txtField0"
        Me.txtField0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtField0.Size = New System.Drawing.Size(139, 27)
        Me.txtField0.TabIndex = 0
        Me.txtField0.Tag = "1"
        Me.txtField0.Text = "Field1"
        '
        'txtField1
        '
        Me.txtField1.AcceptsReturn = True
        Me.txtField1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtField1.BackColor = System.Drawing.SystemColors.Window
        Me.txtField1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtField1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtField1.Location = New System.Drawing.Point(202, 85)
        Me.txtField1.Margin = New System.Windows.Forms.Padding(4)
        Me.txtField1.MaxLength = 10
        Me.txtField1.Name = "txtField1"
        Me.txtField1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtField1.Size = New System.Drawing.Size(139, 27)
        Me.txtField1.TabIndex = 2
        Me.txtField1.Tag = "2"
        Me.txtField1.Text = "Field1"
        '
        'txtField2
        '
        Me.txtField2.AcceptsReturn = True
        Me.txtField2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtField2.BackColor = System.Drawing.SystemColors.Window
        Me.txtField2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtField2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtField2.Location = New System.Drawing.Point(486, 36)
        Me.txtField2.Margin = New System.Windows.Forms.Padding(4)
        Me.txtField2.MaxLength = 10
        Me.txtField2.Name = "txtField2"
        Me.txtField2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtField2.Size = New System.Drawing.Size(154, 27)
        Me.txtField2.TabIndex = 1
        Me.txtField2.Tag = "3"
        Me.txtField2.Text = "Field1"
        '
        'txtField3
        '
        Me.txtField3.AcceptsReturn = True
        Me.txtField3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtField3.BackColor = System.Drawing.SystemColors.Window
        Me.txtField3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtField3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtField3.Location = New System.Drawing.Point(486, 85)
        Me.txtField3.Margin = New System.Windows.Forms.Padding(4)
        Me.txtField3.MaxLength = 10
        Me.txtField3.Name = "txtField3"
        Me.txtField3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtField3.Size = New System.Drawing.Size(154, 27)
        Me.txtField3.TabIndex = 3
        Me.txtField3.Tag = "4"
        Me.txtField3.Text = "Field1"
        '
        'cmdDefault
        '
        Me.cmdDefault.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdDefault.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDefault.Location = New System.Drawing.Point(312, 149)
        Me.cmdDefault.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDefault.Name = "cmdDefault"
        Me.cmdDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDefault.Size = New System.Drawing.Size(167, 42)
        Me.cmdDefault.TabIndex = 4
        Me.cmdDefault.Text = "Reset to Defaults"
        Me.cmdDefault.UseVisualStyleBackColor = True
        '
        '_Label1_4
        '
        Me._Label1_4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me._Label1_4.AutoSize = True
        Me._Label1_4.BackColor = System.Drawing.Color.Transparent
        Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_4.Location = New System.Drawing.Point(123, 43)
        Me._Label1_4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_4.Name = "_Label1_4"
        Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_4.Size = New System.Drawing.Size(56, 20)
        Me._Label1_4.TabIndex = 30
        Me._Label1_4.Text = "Field 1:"
        Me._Label1_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_1
        '
        Me._Label1_1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me._Label1_1.AutoSize = True
        Me._Label1_1.BackColor = System.Drawing.Color.Transparent
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(123, 90)
        Me._Label1_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(56, 20)
        Me._Label1_1.TabIndex = 29
        Me._Label1_1.Text = "Field 2:"
        Me._Label1_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_2
        '
        Me._Label1_2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me._Label1_2.AutoSize = True
        Me._Label1_2.BackColor = System.Drawing.Color.Transparent
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_2.Location = New System.Drawing.Point(408, 41)
        Me._Label1_2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(56, 20)
        Me._Label1_2.TabIndex = 28
        Me._Label1_2.Text = "Field 3:"
        Me._Label1_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_3
        '
        Me._Label1_3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me._Label1_3.AutoSize = True
        Me._Label1_3.BackColor = System.Drawing.Color.Transparent
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_3.Location = New System.Drawing.Point(408, 90)
        Me._Label1_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(56, 20)
        Me._Label1_3.TabIndex = 27
        Me._Label1_3.Text = "Field 4:"
        Me._Label1_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblInstr
        '
        Me.LblInstr.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblInstr.BackColor = System.Drawing.Color.Transparent
        Me.LblInstr.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblInstr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblInstr.Location = New System.Drawing.Point(23, 227)
        Me.LblInstr.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblInstr.Name = "LblInstr"
        Me.LblInstr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblInstr.Size = New System.Drawing.Size(779, 159)
        Me.LblInstr.TabIndex = 26
        Me.LblInstr.Text = resources.GetString("LblInstr.Text")
        '
        'lblFinish0
        '
        Me.lblFinish0.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFinish0.AutoSize = True
        Me.lblFinish0.BackColor = System.Drawing.Color.Transparent
        Me.lblFinish0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFinish0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinish0.Location = New System.Drawing.Point(194, 126)
        Me.lblFinish0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFinish0.Name = "lblFinish0"
        Me.lblFinish0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinish0.Size = New System.Drawing.Size(46, 20)
        Me.lblFinish0.TabIndex = 18
        Me.lblFinish0.Text = "Finish"
        Me.lblFinish0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFinish1
        '
        Me.lblFinish1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFinish1.AutoSize = True
        Me.lblFinish1.BackColor = System.Drawing.Color.Transparent
        Me.lblFinish1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFinish1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinish1.Location = New System.Drawing.Point(194, 163)
        Me.lblFinish1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFinish1.Name = "lblFinish1"
        Me.lblFinish1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinish1.Size = New System.Drawing.Size(46, 20)
        Me.lblFinish1.TabIndex = 16
        Me.lblFinish1.Text = "Finish"
        Me.lblFinish1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFinish2
        '
        Me.lblFinish2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFinish2.AutoSize = True
        Me.lblFinish2.BackColor = System.Drawing.Color.Transparent
        Me.lblFinish2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFinish2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinish2.Location = New System.Drawing.Point(194, 199)
        Me.lblFinish2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFinish2.Name = "lblFinish2"
        Me.lblFinish2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinish2.Size = New System.Drawing.Size(46, 20)
        Me.lblFinish2.TabIndex = 14
        Me.lblFinish2.Text = "Finish"
        Me.lblFinish2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFinish3
        '
        Me.lblFinish3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFinish3.AutoSize = True
        Me.lblFinish3.BackColor = System.Drawing.Color.Transparent
        Me.lblFinish3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFinish3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinish3.Location = New System.Drawing.Point(194, 234)
        Me.lblFinish3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFinish3.Name = "lblFinish3"
        Me.lblFinish3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinish3.Size = New System.Drawing.Size(46, 20)
        Me.lblFinish3.TabIndex = 12
        Me.lblFinish3.Text = "Finish"
        Me.lblFinish3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFinish4
        '
        Me.lblFinish4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFinish4.AutoSize = True
        Me.lblFinish4.BackColor = System.Drawing.Color.Transparent
        Me.lblFinish4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFinish4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinish4.Location = New System.Drawing.Point(169, 270)
        Me.lblFinish4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFinish4.Name = "lblFinish4"
        Me.lblFinish4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinish4.Size = New System.Drawing.Size(73, 20)
        Me.lblFinish4.TabIndex = 10
        Me.lblFinish4.Text = "Final Edit:"
        Me.lblFinish4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_0
        '
        Me._Label1_0.Anchor = System.Windows.Forms.AnchorStyles.None
        Me._Label1_0.AutoSize = True
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(314, 85)
        Me._Label1_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(47, 20)
        Me._Label1_0.TabIndex = 8
        Me._Label1_0.Text = "Begin"
        Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(480, 85)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(34, 20)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "End"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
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
        Me.TabControl1.Controls.Add(Me.tabLatex)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.tabRTF)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Location = New System.Drawing.Point(15, 17)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(842, 513)
        Me.TabControl1.TabIndex = 38
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtTitle)
        Me.TabPage1.Controls.Add(Me.txtDesc)
        Me.TabPage1.Controls.Add(Me._Label1_5)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Location = New System.Drawing.Point(4, 29)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Size = New System.Drawing.Size(834, 480)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Project"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtBio)
        Me.TabPage2.Controls.Add(Me.txtAuthor)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Location = New System.Drawing.Point(4, 29)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Size = New System.Drawing.Size(834, 480)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Author"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.lblDeadlineStart4)
        Me.TabPage3.Controls.Add(Me.lblDeadlineEnd0)
        Me.TabPage3.Controls.Add(Me.lblFinish0)
        Me.TabPage3.Controls.Add(Me.lblDeadlineStart3)
        Me.TabPage3.Controls.Add(Me.lblDeadlineEnd1)
        Me.TabPage3.Controls.Add(Me.lblDeadlineStart2)
        Me.TabPage3.Controls.Add(Me.lblFinish1)
        Me.TabPage3.Controls.Add(Me.lblDeadlineStart1)
        Me.TabPage3.Controls.Add(Me.lblDeadlineEnd2)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.lblFinish2)
        Me.TabPage3.Controls.Add(Me._Label1_0)
        Me.TabPage3.Controls.Add(Me.lblDeadlineEnd3)
        Me.TabPage3.Controls.Add(Me.lblDeadlineStart0)
        Me.TabPage3.Controls.Add(Me.lblFinish3)
        Me.TabPage3.Controls.Add(Me.lblFinish4)
        Me.TabPage3.Controls.Add(Me.lblDeadlineEnd4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 29)
        Me.TabPage3.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage3.Size = New System.Drawing.Size(834, 480)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Deadlines"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.txtField0)
        Me.TabPage4.Controls.Add(Me.txtField1)
        Me.TabPage4.Controls.Add(Me._Label1_4)
        Me.TabPage4.Controls.Add(Me.txtField2)
        Me.TabPage4.Controls.Add(Me.LblInstr)
        Me.TabPage4.Controls.Add(Me.txtField3)
        Me.TabPage4.Controls.Add(Me._Label1_3)
        Me.TabPage4.Controls.Add(Me.cmdDefault)
        Me.TabPage4.Controls.Add(Me._Label1_2)
        Me.TabPage4.Controls.Add(Me._Label1_1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 29)
        Me.TabPage4.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage4.Size = New System.Drawing.Size(834, 480)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Rating Names"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.PanelYWFormat)
        Me.TabPage5.Controls.Add(Me.pnlPassword)
        Me.TabPage5.Controls.Add(Me.Label15)
        Me.TabPage5.Controls.Add(Me.chkOverWrite)
        Me.TabPage5.Location = New System.Drawing.Point(4, 29)
        Me.TabPage5.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage5.Size = New System.Drawing.Size(834, 480)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Misc Settings"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'PanelYWFormat
        '
        Me.PanelYWFormat.Controls.Add(Me.Label16)
        Me.PanelYWFormat.Controls.Add(Me.optYW7)
        Me.PanelYWFormat.Controls.Add(Me.optYW6)
        Me.PanelYWFormat.Controls.Add(Me.optYW5)
        Me.PanelYWFormat.Location = New System.Drawing.Point(159, 61)
        Me.PanelYWFormat.Name = "PanelYWFormat"
        Me.PanelYWFormat.Size = New System.Drawing.Size(589, 71)
        Me.PanelYWFormat.TabIndex = 8
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.Label16.Location = New System.Drawing.Point(49, 41)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(495, 19)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Warning! Switching to a lower-numbered format may lose some minor settings."
        '
        'optYW7
        '
        Me.optYW7.AutoSize = True
        Me.optYW7.Location = New System.Drawing.Point(385, 8)
        Me.optYW7.Name = "optYW7"
        Me.optYW7.Size = New System.Drawing.Size(83, 24)
        Me.optYW7.TabIndex = 7
        Me.optYW7.TabStop = True
        Me.optYW7.Text = "yWriter7"
        Me.optYW7.UseVisualStyleBackColor = True
        '
        'optYW6
        '
        Me.optYW6.AutoSize = True
        Me.optYW6.Location = New System.Drawing.Point(235, 8)
        Me.optYW6.Name = "optYW6"
        Me.optYW6.Size = New System.Drawing.Size(83, 24)
        Me.optYW6.TabIndex = 6
        Me.optYW6.TabStop = True
        Me.optYW6.Text = "yWriter6"
        Me.optYW6.UseVisualStyleBackColor = True
        '
        'optYW5
        '
        Me.optYW5.AutoSize = True
        Me.optYW5.Location = New System.Drawing.Point(90, 8)
        Me.optYW5.Name = "optYW5"
        Me.optYW5.Size = New System.Drawing.Size(83, 24)
        Me.optYW5.TabIndex = 5
        Me.optYW5.TabStop = True
        Me.optYW5.Text = "yWriter5"
        Me.optYW5.UseVisualStyleBackColor = True
        '
        'pnlPassword
        '
        Me.pnlPassword.Controls.Add(Me.chkSetPassword)
        Me.pnlPassword.Controls.Add(Me.lblPasswordCopy)
        Me.pnlPassword.Controls.Add(Me.GroupBoxPW)
        Me.pnlPassword.Controls.Add(Me.txtPasswordCopy)
        Me.pnlPassword.Controls.Add(Me.txtPassword)
        Me.pnlPassword.Location = New System.Drawing.Point(28, 149)
        Me.pnlPassword.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlPassword.Name = "pnlPassword"
        Me.pnlPassword.Size = New System.Drawing.Size(720, 308)
        Me.pnlPassword.TabIndex = 4
        Me.pnlPassword.Visible = False
        '
        'chkSetPassword
        '
        Me.chkSetPassword.AutoSize = True
        Me.chkSetPassword.Location = New System.Drawing.Point(55, 18)
        Me.chkSetPassword.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSetPassword.Name = "chkSetPassword"
        Me.chkSetPassword.Size = New System.Drawing.Size(279, 24)
        Me.chkSetPassword.TabIndex = 0
        Me.chkSetPassword.Text = "Use a password to protect this project"
        Me.chkSetPassword.UseVisualStyleBackColor = True
        '
        'lblPasswordCopy
        '
        Me.lblPasswordCopy.AutoSize = True
        Me.lblPasswordCopy.Location = New System.Drawing.Point(137, 58)
        Me.lblPasswordCopy.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPasswordCopy.Name = "lblPasswordCopy"
        Me.lblPasswordCopy.Size = New System.Drawing.Size(218, 20)
        Me.lblPasswordCopy.TabIndex = 3
        Me.lblPasswordCopy.Text = "Enter the same password again:"
        Me.lblPasswordCopy.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBoxPW
        '
        Me.GroupBoxPW.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GroupBoxPW.Controls.Add(Me.Label11)
        Me.GroupBoxPW.Controls.Add(Me.Label12)
        Me.GroupBoxPW.Controls.Add(Me.Label10)
        Me.GroupBoxPW.Controls.Add(Me.Label9)
        Me.GroupBoxPW.Controls.Add(Me.Label8)
        Me.GroupBoxPW.Location = New System.Drawing.Point(20, 102)
        Me.GroupBoxPW.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBoxPW.Name = "GroupBoxPW"
        Me.GroupBoxPW.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBoxPW.Size = New System.Drawing.Size(687, 202)
        Me.GroupBoxPW.TabIndex = 1
        Me.GroupBoxPW.TabStop = False
        Me.GroupBoxPW.Text = "Things you need to know about yWriter's password protection"
        Me.GroupBoxPW.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(107, 167)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(448, 20)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Lorbeto Software does not offer tech support for lost passwords"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(22, 123)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(365, 20)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "yWriter 5.2.0.3 and earlier ignore the password setting"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(22, 96)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(435, 20)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "It's easy to manually edit the project file && remove the password"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(22, 68)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(410, 20)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "It does not encrypt your data (e.g. RTF files are still readable)"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(22, 39)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(450, 20)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "It's designed to stop casual snooping by kids/family/coworkers/etc"
        '
        'txtPasswordCopy
        '
        Me.txtPasswordCopy.Location = New System.Drawing.Point(425, 55)
        Me.txtPasswordCopy.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPasswordCopy.Name = "txtPasswordCopy"
        Me.txtPasswordCopy.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswordCopy.Size = New System.Drawing.Size(192, 27)
        Me.txtPasswordCopy.TabIndex = 2
        Me.txtPasswordCopy.Visible = False
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(425, 16)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(192, 27)
        Me.txtPassword.TabIndex = 2
        Me.txtPassword.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Label15.Location = New System.Drawing.Point(24, 61)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(115, 21)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Project Format:"
        '
        'tabLatex
        '
        Me.tabLatex.Controls.Add(Me.Label21)
        Me.tabLatex.Controls.Add(Me.Label7)
        Me.tabLatex.Controls.Add(Me.cmbLatexSceneDivider)
        Me.tabLatex.Controls.Add(Me.Panel1)
        Me.tabLatex.Controls.Add(Me.chkNoLatexAuthor)
        Me.tabLatex.Controls.Add(Me.chkSuppressLatexPageNumbers)
        Me.tabLatex.Controls.Add(Me.chkLatexSuppressTitles)
        Me.tabLatex.Controls.Add(Me.chkLatexSingleQuotes)
        Me.tabLatex.Location = New System.Drawing.Point(4, 22)
        Me.tabLatex.Margin = New System.Windows.Forms.Padding(4)
        Me.tabLatex.Name = "tabLatex"
        Me.tabLatex.Padding = New System.Windows.Forms.Padding(4)
        Me.tabLatex.Size = New System.Drawing.Size(834, 487)
        Me.tabLatex.TabIndex = 5
        Me.tabLatex.Text = "LaTeX/PDF"
        Me.tabLatex.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(328, 233)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(171, 20)
        Me.Label21.TabIndex = 25
        Me.Label21.Text = "The box below is hidden"
        Me.Label21.Visible = False
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(37, 105)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(142, 20)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Latex Scene Divider:"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.cmdSelectImage)
        Me.Panel1.Controls.Add(Me.cmdDefaultLatex)
        Me.Panel1.Controls.Add(Me.cmdLatex)
        Me.Panel1.Controls.Add(Me.cmdEditHeader)
        Me.Panel1.Controls.Add(Me.txtLatexHeader)
        Me.Panel1.Location = New System.Drawing.Point(42, 267)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(761, 158)
        Me.Panel1.TabIndex = 24
        Me.Panel1.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(257, 127)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 20)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Open project folder"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(28, 30)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 20)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Latex Header File:"
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(199, 124)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(50, 36)
        Me.Button1.TabIndex = 7
        Me.Button1.UseVisualStyleBackColor = True
        '
        'cmdDefaultLatex
        '
        Me.cmdDefaultLatex.Location = New System.Drawing.Point(199, 72)
        Me.cmdDefaultLatex.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDefaultLatex.Name = "cmdDefaultLatex"
        Me.cmdDefaultLatex.Size = New System.Drawing.Size(117, 40)
        Me.cmdDefaultLatex.TabIndex = 3
        Me.cmdDefaultLatex.Text = "Default"
        Me.cmdDefaultLatex.UseVisualStyleBackColor = True
        '
        'cmdEditHeader
        '
        Me.cmdEditHeader.Location = New System.Drawing.Point(437, 72)
        Me.cmdEditHeader.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdEditHeader.Name = "cmdEditHeader"
        Me.cmdEditHeader.Size = New System.Drawing.Size(117, 40)
        Me.cmdEditHeader.TabIndex = 3
        Me.cmdEditHeader.Text = "Edit"
        Me.cmdEditHeader.UseVisualStyleBackColor = True
        '
        'txtLatexHeader
        '
        Me.txtLatexHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLatexHeader.Location = New System.Drawing.Point(199, 25)
        Me.txtLatexHeader.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLatexHeader.Name = "txtLatexHeader"
        Me.txtLatexHeader.Size = New System.Drawing.Size(450, 27)
        Me.txtLatexHeader.TabIndex = 5
        '
        'chkNoLatexAuthor
        '
        Me.chkNoLatexAuthor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkNoLatexAuthor.AutoSize = True
        Me.chkNoLatexAuthor.Location = New System.Drawing.Point(42, 181)
        Me.chkNoLatexAuthor.Margin = New System.Windows.Forms.Padding(4)
        Me.chkNoLatexAuthor.Name = "chkNoLatexAuthor"
        Me.chkNoLatexAuthor.Size = New System.Drawing.Size(342, 24)
        Me.chkNoLatexAuthor.TabIndex = 6
        Me.chkNoLatexAuthor.Text = "Do not include Author and Title in Latex header"
        Me.chkNoLatexAuthor.UseVisualStyleBackColor = True
        '
        'chkSuppressLatexPageNumbers
        '
        Me.chkSuppressLatexPageNumbers.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkSuppressLatexPageNumbers.AutoSize = True
        Me.chkSuppressLatexPageNumbers.Checked = True
        Me.chkSuppressLatexPageNumbers.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSuppressLatexPageNumbers.Location = New System.Drawing.Point(42, 149)
        Me.chkSuppressLatexPageNumbers.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSuppressLatexPageNumbers.Name = "chkSuppressLatexPageNumbers"
        Me.chkSuppressLatexPageNumbers.Size = New System.Drawing.Size(358, 24)
        Me.chkSuppressLatexPageNumbers.TabIndex = 6
        Me.chkSuppressLatexPageNumbers.Text = "Suppress page numbers in front- and back-matter"
        Me.chkSuppressLatexPageNumbers.UseVisualStyleBackColor = True
        '
        'chkLatexSuppressTitles
        '
        Me.chkLatexSuppressTitles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLatexSuppressTitles.AutoSize = True
        Me.chkLatexSuppressTitles.Location = New System.Drawing.Point(42, 63)
        Me.chkLatexSuppressTitles.Margin = New System.Windows.Forms.Padding(4)
        Me.chkLatexSuppressTitles.Name = "chkLatexSuppressTitles"
        Me.chkLatexSuppressTitles.Size = New System.Drawing.Size(197, 24)
        Me.chkLatexSuppressTitles.TabIndex = 6
        Me.chkLatexSuppressTitles.Text = "Suppress all chapter titles"
        Me.chkLatexSuppressTitles.UseVisualStyleBackColor = True
        '
        'chkLatexSingleQuotes
        '
        Me.chkLatexSingleQuotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLatexSingleQuotes.AutoSize = True
        Me.chkLatexSingleQuotes.Location = New System.Drawing.Point(42, 21)
        Me.chkLatexSingleQuotes.Margin = New System.Windows.Forms.Padding(4)
        Me.chkLatexSingleQuotes.Name = "chkLatexSingleQuotes"
        Me.chkLatexSingleQuotes.Size = New System.Drawing.Size(369, 24)
        Me.chkLatexSingleQuotes.TabIndex = 6
        Me.chkLatexSingleQuotes.Text = "Convert Double Quotes ("") to single in exported file"
        Me.chkLatexSingleQuotes.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.txtAppendToEbookExportPath)
        Me.TabPage6.Controls.Add(Me.chkHTMLUnicode)
        Me.TabPage6.Controls.Add(Me.cmdWriteCSS)
        Me.TabPage6.Controls.Add(Me.Label14)
        Me.TabPage6.Controls.Add(Me.Label17)
        Me.TabPage6.Controls.Add(Me.Label13)
        Me.TabPage6.Controls.Add(Me.cmbHTMLEncoding)
        Me.TabPage6.Controls.Add(Me.cmbHtmlSceneDivider)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage6.Size = New System.Drawing.Size(834, 487)
        Me.TabPage6.TabIndex = 6
        Me.TabPage6.Text = "HTML/Ebook"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'txtAppendToEbookExportPath
        '
        Me.txtAppendToEbookExportPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAppendToEbookExportPath.Location = New System.Drawing.Point(264, 164)
        Me.txtAppendToEbookExportPath.Margin = New System.Windows.Forms.Padding(4)
        Me.txtAppendToEbookExportPath.Name = "txtAppendToEbookExportPath"
        Me.txtAppendToEbookExportPath.Size = New System.Drawing.Size(450, 27)
        Me.txtAppendToEbookExportPath.TabIndex = 30
        '
        'chkHTMLUnicode
        '
        Me.chkHTMLUnicode.AutoSize = True
        Me.chkHTMLUnicode.Location = New System.Drawing.Point(439, 89)
        Me.chkHTMLUnicode.Margin = New System.Windows.Forms.Padding(4)
        Me.chkHTMLUnicode.Name = "chkHTMLUnicode"
        Me.chkHTMLUnicode.Size = New System.Drawing.Size(83, 24)
        Me.chkHTMLUnicode.TabIndex = 29
        Me.chkHTMLUnicode.Text = "Unicode"
        Me.chkHTMLUnicode.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(137, 90)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(111, 20)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "Html Encoding:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(27, 167)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(220, 20)
        Me.Label17.TabIndex = 28
        Me.Label17.Text = "Append to ebook export folder:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(106, 42)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(140, 20)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "Html Scene Divider:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbHTMLEncoding
        '
        Me.cmbHTMLEncoding.FormattingEnabled = True
        Me.cmbHTMLEncoding.Items.AddRange(New Object() {"utf8", "iso-8859-1"})
        Me.cmbHTMLEncoding.Location = New System.Drawing.Point(264, 87)
        Me.cmbHTMLEncoding.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbHTMLEncoding.Name = "cmbHTMLEncoding"
        Me.cmbHTMLEncoding.Size = New System.Drawing.Size(154, 28)
        Me.cmbHTMLEncoding.TabIndex = 27
        '
        'cmbHtmlSceneDivider
        '
        Me.cmbHtmlSceneDivider.FormattingEnabled = True
        Me.cmbHtmlSceneDivider.Items.AddRange(New Object() {"&nbsp;", "*", "* * *", "#", "-=#=-", "&bull;", "&mdash; &bull; &mdash;", "&mdash; &starf; &mdash;", "&mdash; &hearts; &mdash;", "&mdash; &diams; &mdash;"})
        Me.cmbHtmlSceneDivider.Location = New System.Drawing.Point(264, 39)
        Me.cmbHtmlSceneDivider.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbHtmlSceneDivider.Name = "cmbHtmlSceneDivider"
        Me.cmbHtmlSceneDivider.Size = New System.Drawing.Size(537, 28)
        Me.cmbHtmlSceneDivider.TabIndex = 27
        '
        'tabRTF
        '
        Me.tabRTF.Controls.Add(Me.Label22)
        Me.tabRTF.Controls.Add(Me.cmbRTFDivider)
        Me.tabRTF.Controls.Add(Me.chkPlainTextMode)
        Me.tabRTF.Controls.Add(Me.Label20)
        Me.tabRTF.Controls.Add(Me.Label19)
        Me.tabRTF.Controls.Add(Me.Label18)
        Me.tabRTF.Controls.Add(Me.cmbRTFEncoding)
        Me.tabRTF.Location = New System.Drawing.Point(4, 22)
        Me.tabRTF.Name = "tabRTF"
        Me.tabRTF.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRTF.Size = New System.Drawing.Size(834, 487)
        Me.tabRTF.TabIndex = 7
        Me.tabRTF.Text = "RTF"
        Me.tabRTF.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(197, 68)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(130, 20)
        Me.Label22.TabIndex = 34
        Me.Label22.Text = "RTF Scene Divider:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbRTFDivider
        '
        Me.cmbRTFDivider.FormattingEnabled = True
        Me.cmbRTFDivider.Items.AddRange(New Object() {"", "*", "* * *", "#", "-=#=-"})
        Me.cmbRTFDivider.Location = New System.Drawing.Point(355, 65)
        Me.cmbRTFDivider.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbRTFDivider.Name = "cmbRTFDivider"
        Me.cmbRTFDivider.Size = New System.Drawing.Size(230, 28)
        Me.cmbRTFDivider.TabIndex = 33
        Me.cmbRTFDivider.Text = "* * *"
        '
        'chkPlainTextMode
        '
        Me.chkPlainTextMode.AutoSize = True
        Me.chkPlainTextMode.Location = New System.Drawing.Point(309, 199)
        Me.chkPlainTextMode.Name = "chkPlainTextMode"
        Me.chkPlainTextMode.Size = New System.Drawing.Size(221, 24)
        Me.chkPlainTextMode.TabIndex = 32
        Me.chkPlainTextMode.Text = "Use editor in plain text mode"
        Me.chkPlainTextMode.UseVisualStyleBackColor = True
        Me.chkPlainTextMode.Visible = False
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(68, 340)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(689, 49)
        Me.Label20.TabIndex = 30
        Me.Label20.Text = "yWriter will usually set this for you. Don't change it unless you really have to."
        Me.Label20.Visible = False
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(68, 256)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(689, 93)
        Me.Label19.TabIndex = 30
        Me.Label19.Text = resources.GetString("Label19.Text")
        Me.Label19.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(189, 396)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(101, 20)
        Me.Label18.TabIndex = 30
        Me.Label18.Text = "RTF Encoding:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label18.Visible = False
        '
        'cmbRTFEncoding
        '
        Me.cmbRTFEncoding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRTFEncoding.FormattingEnabled = True
        Me.cmbRTFEncoding.Items.AddRange(New Object() {"0 — ANSI", "2 — Symbol", "77 — Mac", "128 — Shift Jis", "130 — Johab", "134 — GB2312", "136 — Big5", "161 — Greek", "162 — Turkish", "163 — Vietnamese", "177 — Hebrew", "178 — Arabic", "179 — Arabic Traditional", "180 — Arabic (user)", "181 — Hebrew (user)", "186 — Baltic", "204 — Russian", "222 — Thai", "238 — Eastern European", "254 — PC 437", "255 — OEM"})
        Me.cmbRTFEncoding.Location = New System.Drawing.Point(303, 393)
        Me.cmbRTFEncoding.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbRTFEncoding.Name = "cmbRTFEncoding"
        Me.cmbRTFEncoding.Size = New System.Drawing.Size(227, 28)
        Me.cmbRTFEncoding.TabIndex = 29
        Me.cmbRTFEncoding.Visible = False
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.Label23)
        Me.TabPage7.Controls.Add(Me.cmbDocXDivider)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(834, 487)
        Me.TabPage7.TabIndex = 8
        Me.TabPage7.Text = "Docx"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(213, 52)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(141, 20)
        Me.Label23.TabIndex = 36
        Me.Label23.Text = "Docx Scene Divider:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbDocXDivider
        '
        Me.cmbDocXDivider.FormattingEnabled = True
        Me.cmbDocXDivider.Items.AddRange(New Object() {"", "*", "* * *", "#", "-=#=-"})
        Me.cmbDocXDivider.Location = New System.Drawing.Point(371, 49)
        Me.cmbDocXDivider.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbDocXDivider.Name = "cmbDocXDivider"
        Me.cmbDocXDivider.Size = New System.Drawing.Size(230, 28)
        Me.cmbDocXDivider.TabIndex = 35
        Me.cmbDocXDivider.Text = "* * *"
        '
        'frmProjectSettings
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(873, 607)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.Location = New System.Drawing.Point(3, 19)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(795, 644)
        Me.Name = "frmProjectSettings"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Project Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.PanelYWFormat.ResumeLayout(False)
        Me.PanelYWFormat.PerformLayout()
        Me.pnlPassword.ResumeLayout(False)
        Me.pnlPassword.PerformLayout()
        Me.GroupBoxPW.ResumeLayout(False)
        Me.GroupBoxPW.PerformLayout()
        Me.tabLatex.ResumeLayout(False)
        Me.tabLatex.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.tabRTF.ResumeLayout(False)
        Me.tabRTF.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
