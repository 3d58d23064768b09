<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmEditorSettings
	Inherits System.Windows.Forms.Form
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
	Public WithEvents chkCreateTextToo As System.Windows.Forms.CheckBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents optSameFile As System.Windows.Forms.RadioButton
	Public WithEvents txtFreq As System.Windows.Forms.TextBox
	Public WithEvents optSequential As System.Windows.Forms.RadioButton
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditorSettings))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkCreateTextToo = New System.Windows.Forms.CheckBox()
        Me.txtPunctuationChar = New System.Windows.Forms.TextBox()
        Me.cmdDefault = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkDescOnContentTab = New System.Windows.Forms.CheckBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.optSameFile = New System.Windows.Forms.RadioButton()
        Me.txtFreq = New System.Windows.Forms.TextBox()
        Me.optSequential = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabControl1 = New LibLorbetoControls.clsTabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPageURLs = New System.Windows.Forms.TabPage()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPageDict = New System.Windows.Forms.TabPage()
        Me.cmdDefaultThes = New System.Windows.Forms.Button()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdDefaultDict = New System.Windows.Forms.Button()
        Me.txtDictURL = New System.Windows.Forms.TextBox()
        Me.txtThesURL = New System.Windows.Forms.TextBox()
        Me.cmdOpenDictFolder = New System.Windows.Forms.Button()
        Me.cmdSpellingHelp = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPageURLs.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPageDict.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkCreateTextToo
        '
        Me.chkCreateTextToo.BackColor = System.Drawing.Color.Transparent
        Me.chkCreateTextToo.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCreateTextToo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCreateTextToo.Location = New System.Drawing.Point(33, 240)
        Me.chkCreateTextToo.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkCreateTextToo.Name = "chkCreateTextToo"
        Me.chkCreateTextToo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCreateTextToo.Size = New System.Drawing.Size(501, 35)
        Me.chkCreateTextToo.TabIndex = 9
        Me.chkCreateTextToo.Text = "Create a text file mirror when saving rtf scenes"
        ToolTip1.SetToolTip(Me.chkCreateTextToo, "Not needed on most systems")
        Me.chkCreateTextToo.UseVisualStyleBackColor = False
        '
        'txtPunctuationChar
        '
        Me.txtPunctuationChar.Location = New System.Drawing.Point(13, 41)
        Me.txtPunctuationChar.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtPunctuationChar.Name = "txtPunctuationChar"
        Me.txtPunctuationChar.Size = New System.Drawing.Size(658, 27)
        Me.txtPunctuationChar.TabIndex = 12
        ToolTip1.SetToolTip(Me.txtPunctuationChar, "Any characters in this list will not be visible to the spell checker")
        '
        'cmdDefault
        '
        Me.cmdDefault.Location = New System.Drawing.Point(679, 41)
        Me.cmdDefault.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdDefault.Name = "cmdDefault"
        Me.cmdDefault.Size = New System.Drawing.Size(103, 27)
        Me.cmdDefault.TabIndex = 14
        Me.cmdDefault.Text = "Default"
        ToolTip1.SetToolTip(Me.cmdDefault, "Reset to default")
        Me.cmdDefault.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(37, 385)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(431, 20)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Dictionary Lookup URL or EXE (Put @@@ where the word goes)"
        ToolTip1.SetToolTip(Me.Label7, "Put a @@@ where the word goes")
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(37, 452)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(428, 20)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Thesaurus Lookup URL or EXE (Put @@@ where the word goes)"
        ToolTip1.SetToolTip(Me.Label8, "Put a @@@ where the word goes")
        '
        'chkDescOnContentTab
        '
        Me.chkDescOnContentTab.AutoSize = True
        Me.chkDescOnContentTab.Checked = True
        Me.chkDescOnContentTab.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDescOnContentTab.Location = New System.Drawing.Point(25, 26)
        Me.chkDescOnContentTab.Name = "chkDescOnContentTab"
        Me.chkDescOnContentTab.Size = New System.Drawing.Size(336, 24)
        Me.chkDescOnContentTab.TabIndex = 0
        Me.chkDescOnContentTab.Text = "Display description box under content window"
        ToolTip1.SetToolTip(Me.chkDescOnContentTab, "If unchecked, the description field will appear on the Details tab")
        Me.chkDescOnContentTab.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(13, 545)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(105, 62)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'optSameFile
        '
        Me.optSameFile.BackColor = System.Drawing.Color.Transparent
        Me.optSameFile.Checked = True
        Me.optSameFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSameFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSameFile.Location = New System.Drawing.Point(33, 30)
        Me.optSameFile.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.optSameFile.Name = "optSameFile"
        Me.optSameFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSameFile.Size = New System.Drawing.Size(368, 42)
        Me.optSameFile.TabIndex = 10
        Me.optSameFile.TabStop = True
        Me.optSameFile.Text = "Save backups to the same file"
        Me.optSameFile.UseVisualStyleBackColor = False
        '
        'txtFreq
        '
        Me.txtFreq.AcceptsReturn = True
        Me.txtFreq.BackColor = System.Drawing.SystemColors.Window
        Me.txtFreq.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFreq.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFreq.Location = New System.Drawing.Point(372, 143)
        Me.txtFreq.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtFreq.MaxLength = 0
        Me.txtFreq.Name = "txtFreq"
        Me.txtFreq.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFreq.Size = New System.Drawing.Size(40, 27)
        Me.txtFreq.TabIndex = 6
        Me.txtFreq.Text = "5"
        Me.txtFreq.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'optSequential
        '
        Me.optSequential.BackColor = System.Drawing.Color.Transparent
        Me.optSequential.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSequential.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSequential.Location = New System.Drawing.Point(33, 132)
        Me.optSequential.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.optSequential.Name = "optSequential"
        Me.optSequential.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSequential.Size = New System.Drawing.Size(331, 49)
        Me.optSequential.TabIndex = 3
        Me.optSequential.TabStop = True
        Me.optSequential.Text = "Save backups to sequential files every"
        Me.optSequential.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(75, 77)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(703, 42)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Use this option if you've never deleted a paragraph by mistake."
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(437, 146)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(253, 37)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "mins (Recommended)"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(733, 545)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(105, 62)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(55, 222)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(696, 182)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = resources.GetString("Label5.Text")
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(55, 48)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(721, 154)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPageURLs)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPageDict)
        Me.TabControl1.Location = New System.Drawing.Point(13, 14)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(836, 521)
        Me.TabControl1.TabIndex = 10
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.optSameFile)
        Me.TabPage1.Controls.Add(Me.txtFreq)
        Me.TabPage1.Controls.Add(Me.optSequential)
        Me.TabPage1.Controls.Add(Me.chkCreateTextToo)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Location = New System.Drawing.Point(4, 29)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabPage1.Size = New System.Drawing.Size(828, 488)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Autobackups"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabPage2.Size = New System.Drawing.Size(828, 495)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Help"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPageURLs
        '
        Me.TabPageURLs.Controls.Add(Me.cmdDefault)
        Me.TabPageURLs.Controls.Add(Me.Label6)
        Me.TabPageURLs.Controls.Add(Me.txtPunctuationChar)
        Me.TabPageURLs.Location = New System.Drawing.Point(4, 22)
        Me.TabPageURLs.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabPageURLs.Name = "TabPageURLs"
        Me.TabPageURLs.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabPageURLs.Size = New System.Drawing.Size(828, 495)
        Me.TabPageURLs.TabIndex = 2
        Me.TabPageURLs.Text = "Punctuation"
        Me.TabPageURLs.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(36, 79)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(160, 20)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Punctuation Characters"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.chkDescOnContentTab)
        Me.TabPage4.Location = New System.Drawing.Point(4, 29)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(828, 488)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Layout"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPageDict
        '
        Me.TabPageDict.Controls.Add(Me.cmdDefaultThes)
        Me.TabPageDict.Controls.Add(Me.RichTextBox1)
        Me.TabPageDict.Controls.Add(Me.ListView1)
        Me.TabPageDict.Controls.Add(Me.cmdDefaultDict)
        Me.TabPageDict.Controls.Add(Me.txtDictURL)
        Me.TabPageDict.Controls.Add(Me.Label8)
        Me.TabPageDict.Controls.Add(Me.Label7)
        Me.TabPageDict.Controls.Add(Me.txtThesURL)
        Me.TabPageDict.Location = New System.Drawing.Point(4, 22)
        Me.TabPageDict.Name = "TabPageDict"
        Me.TabPageDict.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageDict.Size = New System.Drawing.Size(828, 495)
        Me.TabPageDict.TabIndex = 4
        Me.TabPageDict.Text = "Dictionaries"
        Me.TabPageDict.UseVisualStyleBackColor = True
        '
        'cmdDefaultThes
        '
        Me.cmdDefaultThes.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdDefaultThes.Location = New System.Drawing.Point(537, 420)
        Me.cmdDefaultThes.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdDefaultThes.Name = "cmdDefaultThes"
        Me.cmdDefaultThes.Size = New System.Drawing.Size(103, 27)
        Me.cmdDefaultThes.TabIndex = 14
        Me.cmdDefaultThes.Text = "Default"
        Me.cmdDefaultThes.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.Location = New System.Drawing.Point(646, 10)
        Me.RichTextBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(175, 322)
        Me.RichTextBox1.TabIndex = 3
        Me.RichTextBox1.Text = ""
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader1})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(7, 10)
        Me.ListView1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(631, 322)
        Me.ListView1.TabIndex = 2
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "File"
        Me.ColumnHeader2.Width = 144
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Folder"
        Me.ColumnHeader1.Width = 412
        '
        'cmdDefaultDict
        '
        Me.cmdDefaultDict.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdDefaultDict.Location = New System.Drawing.Point(537, 352)
        Me.cmdDefaultDict.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdDefaultDict.Name = "cmdDefaultDict"
        Me.cmdDefaultDict.Size = New System.Drawing.Size(102, 27)
        Me.cmdDefaultDict.TabIndex = 14
        Me.cmdDefaultDict.Text = "Default"
        Me.cmdDefaultDict.UseVisualStyleBackColor = True
        '
        'txtDictURL
        '
        Me.txtDictURL.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtDictURL.Location = New System.Drawing.Point(8, 350)
        Me.txtDictURL.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtDictURL.Name = "txtDictURL"
        Me.txtDictURL.Size = New System.Drawing.Size(521, 27)
        Me.txtDictURL.TabIndex = 12
        '
        'txtThesURL
        '
        Me.txtThesURL.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtThesURL.Location = New System.Drawing.Point(8, 420)
        Me.txtThesURL.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtThesURL.Name = "txtThesURL"
        Me.txtThesURL.Size = New System.Drawing.Size(521, 27)
        Me.txtThesURL.TabIndex = 12
        '
        'cmdOpenDictFolder
        '
        Me.cmdOpenDictFolder.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpenDictFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOpenDictFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpenDictFolder.Location = New System.Drawing.Point(143, 545)
        Me.cmdOpenDictFolder.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdOpenDictFolder.Name = "cmdOpenDictFolder"
        Me.cmdOpenDictFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOpenDictFolder.Size = New System.Drawing.Size(152, 62)
        Me.cmdOpenDictFolder.TabIndex = 5
        Me.cmdOpenDictFolder.Text = "Open dictionary folder"
        Me.cmdOpenDictFolder.UseVisualStyleBackColor = True
        '
        'cmdSpellingHelp
        '
        Me.cmdSpellingHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSpellingHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSpellingHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSpellingHelp.Location = New System.Drawing.Point(316, 545)
        Me.cmdSpellingHelp.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdSpellingHelp.Name = "cmdSpellingHelp"
        Me.cmdSpellingHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSpellingHelp.Size = New System.Drawing.Size(152, 62)
        Me.cmdSpellingHelp.TabIndex = 5
        Me.cmdSpellingHelp.Text = "Spelling Help"
        Me.cmdSpellingHelp.UseVisualStyleBackColor = True
        '
        'frmEditorSettings
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(852, 621)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdSpellingHelp)
        Me.Controls.Add(Me.cmdOpenDictFolder)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditorSettings"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editor Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPageURLs.ResumeLayout(False)
        Me.TabPageURLs.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPageDict.ResumeLayout(False)
        Me.TabPageDict.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As LibLorbetoControls.clsTabControl
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents txtPunctuationChar As System.Windows.Forms.TextBox
	Friend WithEvents cmdDefault As System.Windows.Forms.Button
    Friend WithEvents TabPageURLs As System.Windows.Forms.TabPage
    Friend WithEvents cmdDefaultThes As System.Windows.Forms.Button
    Friend WithEvents cmdDefaultDict As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtThesURL As System.Windows.Forms.TextBox
    Friend WithEvents txtDictURL As System.Windows.Forms.TextBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents chkDescOnContentTab As System.Windows.Forms.CheckBox
    Friend WithEvents TabPageDict As System.Windows.Forms.TabPage
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Public WithEvents cmdOpenDictFolder As System.Windows.Forms.Button
    Public WithEvents cmdSpellingHelp As System.Windows.Forms.Button
#End Region
End Class
