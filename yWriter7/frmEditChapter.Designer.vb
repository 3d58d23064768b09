<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditChapter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents txtSceneSummary As System.Windows.Forms.TextBox
    Public WithEvents txtDesc As System.Windows.Forms.RichTextBox
    Public WithEvents txtTitle As System.Windows.Forms.TextBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditChapter))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtSceneSummary = New System.Windows.Forms.TextBox()
        Me.txtDesc = New System.Windows.Forms.RichTextBox()
        Me.cmdPrevChapter = New System.Windows.Forms.Button()
        Me.cmdNextChapter = New System.Windows.Forms.Button()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.txtLatexTitle = New System.Windows.Forms.TextBox()
        Me.chkLatexTitle = New System.Windows.Forms.CheckBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.TabControl1 = New LibLorbetoControls.clsTabControl()
        Me.TabDetails = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdLatexHelp = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkSuppressChapterBreak = New System.Windows.Forms.CheckBox()
        Me.chkSuppressChapterTitle = New System.Windows.Forms.CheckBox()
        Me.chkSectionStart = New System.Windows.Forms.CheckBox()
        Me.chkDoNotExport = New System.Windows.Forms.CheckBox()
        Me.TabSummary = New System.Windows.Forms.TabPage()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabDetails.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabSummary.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtSceneSummary
        '
        Me.txtSceneSummary.AcceptsReturn = True
        Me.txtSceneSummary.BackColor = System.Drawing.SystemColors.Window
        Me.txtSceneSummary.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtSceneSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSceneSummary.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.txtSceneSummary.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSceneSummary.Location = New System.Drawing.Point(4, 5)
        Me.txtSceneSummary.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtSceneSummary.MaxLength = 0
        Me.txtSceneSummary.Multiline = True
        Me.txtSceneSummary.Name = "txtSceneSummary"
        Me.txtSceneSummary.ReadOnly = True
        Me.txtSceneSummary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSceneSummary.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSceneSummary.Size = New System.Drawing.Size(734, 391)
        Me.txtSceneSummary.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.txtSceneSummary, "Automatically generated from scene descriptions.")
        '
        'txtDesc
        '
        Me.txtDesc.AcceptsTab = True
        Me.txtDesc.BackColor = System.Drawing.SystemColors.Window
        Me.txtDesc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDesc.Location = New System.Drawing.Point(169, 104)
        Me.txtDesc.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtDesc.MaxLength = 0
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtDesc.Size = New System.Drawing.Size(544, 192)
        Me.txtDesc.TabIndex = 2
        Me.txtDesc.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtDesc, "This box is where you enter a short description of the current chapter." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To enter scene text," & _
        " return to the main screen, click 'Scene' then 'Add Scene'")
        '
        'cmdPrevChapter
        '
        Me.cmdPrevChapter.Location = New System.Drawing.Point(379, 457)
        Me.cmdPrevChapter.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdPrevChapter.Name = "cmdPrevChapter"
        Me.cmdPrevChapter.Size = New System.Drawing.Size(48, 37)
        Me.cmdPrevChapter.TabIndex = 6
        Me.cmdPrevChapter.Text = "<"
        Me.ToolTip1.SetToolTip(Me.cmdPrevChapter, "Previous Chapter")
        Me.cmdPrevChapter.UseVisualStyleBackColor = True
        '
        'cmdNextChapter
        '
        Me.cmdNextChapter.Location = New System.Drawing.Point(471, 457)
        Me.cmdNextChapter.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdNextChapter.Name = "cmdNextChapter"
        Me.cmdNextChapter.Size = New System.Drawing.Size(48, 37)
        Me.cmdNextChapter.TabIndex = 6
        Me.cmdNextChapter.Text = ">"
        Me.ToolTip1.SetToolTip(Me.cmdNextChapter, "Next Chapter")
        Me.cmdNextChapter.UseVisualStyleBackColor = True
        '
        'txtTitle
        '
        Me.txtTitle.AcceptsReturn = True
        Me.txtTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTitle.Location = New System.Drawing.Point(169, 16)
        Me.txtTitle.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtTitle.MaxLength = 0
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTitle.Size = New System.Drawing.Size(433, 25)
        Me.txtTitle.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtTitle, "Chapter title. Used when exporting to ebook and latex.")
        '
        'txtLatexTitle
        '
        Me.txtLatexTitle.AcceptsReturn = True
        Me.txtLatexTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLatexTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtLatexTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLatexTitle.Enabled = False
        Me.txtLatexTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLatexTitle.Location = New System.Drawing.Point(169, 55)
        Me.txtLatexTitle.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtLatexTitle.MaxLength = 0
        Me.txtLatexTitle.Name = "txtLatexTitle"
        Me.txtLatexTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLatexTitle.Size = New System.Drawing.Size(433, 25)
        Me.txtLatexTitle.TabIndex = 1
        Me.txtLatexTitle.Text = "--- [Title] ---"
        Me.ToolTip1.SetToolTip(Me.txtLatexTitle, "This custom chapter title is only used when exporting to latex")
        '
        'chkLatexTitle
        '
        Me.chkLatexTitle.AutoSize = True
        Me.chkLatexTitle.Location = New System.Drawing.Point(54, 57)
        Me.chkLatexTitle.Name = "chkLatexTitle"
        Me.chkLatexTitle.Size = New System.Drawing.Size(89, 23)
        Me.chkLatexTitle.TabIndex = 12
        Me.chkLatexTitle.Text = "Latex Title"
        Me.ToolTip1.SetToolTip(Me.chkLatexTitle, "If ticked, will override the chapter title when exporting to Latex")
        Me.chkLatexTitle.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.AutoSize = True
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(694, 457)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(117, 37)
        Me.cmdOK.TabIndex = 16
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.AutoSize = True
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(67, 457)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(118, 37)
        Me.cmdExit.TabIndex = 15
        Me.cmdExit.Text = "Cancel"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(18, 16)
        Me.Image1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Image1.TabIndex = 11
        Me.Image1.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabDetails)
        Me.TabControl1.Controls.Add(Me.TabSummary)
        Me.TabControl1.Location = New System.Drawing.Point(67, 16)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(750, 431)
        Me.TabControl1.TabIndex = 13
        '
        'TabDetails
        '
        Me.TabDetails.Controls.Add(Me.Panel1)
        Me.TabDetails.Location = New System.Drawing.Point(4, 26)
        Me.TabDetails.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabDetails.Name = "TabDetails"
        Me.TabDetails.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabDetails.Size = New System.Drawing.Size(742, 401)
        Me.TabDetails.TabIndex = 0
        Me.TabDetails.Text = "Chapter Details"
        Me.TabDetails.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdLatexHelp)
        Me.Panel1.Controls.Add(Me.chkLatexTitle)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.chkSuppressChapterBreak)
        Me.Panel1.Controls.Add(Me.txtLatexTitle)
        Me.Panel1.Controls.Add(Me.txtTitle)
        Me.Panel1.Controls.Add(Me.chkSuppressChapterTitle)
        Me.Panel1.Controls.Add(Me.chkSectionStart)
        Me.Panel1.Controls.Add(Me.chkDoNotExport)
        Me.Panel1.Controls.Add(Me.txtDesc)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(4, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(734, 391)
        Me.Panel1.TabIndex = 17
        '
        'cmdLatexHelp
        '
        Me.cmdLatexHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdLatexHelp.Location = New System.Drawing.Point(629, 55)
        Me.cmdLatexHelp.Name = "cmdLatexHelp"
        Me.cmdLatexHelp.Size = New System.Drawing.Size(75, 29)
        Me.cmdLatexHelp.TabIndex = 13
        Me.cmdLatexHelp.Text = "Help"
        Me.cmdLatexHelp.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(53, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 26)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Title:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(50, 104)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 28)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Description:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkSuppressChapterBreak
        '
        Me.chkSuppressChapterBreak.AutoSize = True
        Me.chkSuppressChapterBreak.Location = New System.Drawing.Point(377, 348)
        Me.chkSuppressChapterBreak.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkSuppressChapterBreak.Name = "chkSuppressChapterBreak"
        Me.chkSuppressChapterBreak.Size = New System.Drawing.Size(270, 23)
        Me.chkSuppressChapterBreak.TabIndex = 8
        Me.chkSuppressChapterBreak.Text = "Suppress chapter break when exporting"
        Me.chkSuppressChapterBreak.UseVisualStyleBackColor = True
        '
        'chkSuppressChapterTitle
        '
        Me.chkSuppressChapterTitle.AutoSize = True
        Me.chkSuppressChapterTitle.Location = New System.Drawing.Point(40, 346)
        Me.chkSuppressChapterTitle.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkSuppressChapterTitle.Name = "chkSuppressChapterTitle"
        Me.chkSuppressChapterTitle.Size = New System.Drawing.Size(259, 23)
        Me.chkSuppressChapterTitle.TabIndex = 7
        Me.chkSuppressChapterTitle.Text = "Suppress chapter title when exporting"
        Me.chkSuppressChapterTitle.UseVisualStyleBackColor = True
        '
        'chkSectionStart
        '
        Me.chkSectionStart.AutoSize = True
        Me.chkSectionStart.Location = New System.Drawing.Point(41, 315)
        Me.chkSectionStart.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkSectionStart.Name = "chkSectionStart"
        Me.chkSectionStart.Size = New System.Drawing.Size(233, 23)
        Me.chkSectionStart.TabIndex = 3
        Me.chkSectionStart.Text = "This chapter begins a new section"
        Me.chkSectionStart.UseVisualStyleBackColor = True
        '
        'chkDoNotExport
        '
        Me.chkDoNotExport.AutoSize = True
        Me.chkDoNotExport.Location = New System.Drawing.Point(377, 315)
        Me.chkDoNotExport.Name = "chkDoNotExport"
        Me.chkDoNotExport.Size = New System.Drawing.Size(190, 23)
        Me.chkDoNotExport.TabIndex = 9
        Me.chkDoNotExport.Text = "Do not export this chapter"
        Me.chkDoNotExport.UseVisualStyleBackColor = True
        '
        'TabSummary
        '
        Me.TabSummary.Controls.Add(Me.txtSceneSummary)
        Me.TabSummary.Location = New System.Drawing.Point(4, 26)
        Me.TabSummary.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabSummary.Name = "TabSummary"
        Me.TabSummary.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabSummary.Size = New System.Drawing.Size(742, 401)
        Me.TabSummary.TabIndex = 1
        Me.TabSummary.Text = "Scene Summaries (Read only)"
        Me.TabSummary.UseVisualStyleBackColor = True
        '
        'frmEditChapter
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdExit
        Me.ClientSize = New System.Drawing.Size(837, 511)
        Me.Controls.Add(Me.cmdNextChapter)
        Me.Controls.Add(Me.cmdPrevChapter)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.Image1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(754, 510)
        Me.Name = "frmEditChapter"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Chapter Details"
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabDetails.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabSummary.ResumeLayout(False)
        Me.TabSummary.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As LibLorbetoControls.clsTabControl
    Friend WithEvents TabDetails As System.Windows.Forms.TabPage
    Friend WithEvents TabSummary As System.Windows.Forms.TabPage
    Friend WithEvents chkSectionStart As System.Windows.Forms.CheckBox
    Friend WithEvents cmdPrevChapter As System.Windows.Forms.Button
    Friend WithEvents cmdNextChapter As System.Windows.Forms.Button
    Friend WithEvents chkSuppressChapterBreak As System.Windows.Forms.CheckBox
    Friend WithEvents chkSuppressChapterTitle As System.Windows.Forms.CheckBox
    Friend WithEvents chkDoNotExport As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkLatexTitle As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtLatexTitle As System.Windows.Forms.TextBox
    Friend WithEvents cmdLatexHelp As System.Windows.Forms.Button
End Class
