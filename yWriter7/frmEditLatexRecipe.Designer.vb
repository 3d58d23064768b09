<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditLatexRecipe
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
        Me.components = New System.ComponentModel.Container()
        Me.lblLatexFile = New System.Windows.Forms.Label()
        Me.cmdAddLatex_Legacy = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbLatexHeaders_Legacy = New System.Windows.Forms.ComboBox()
        Me.txtPubVar = New System.Windows.Forms.TextBox()
        Me.txtISBNVar = New System.Windows.Forms.TextBox()
        Me.cmdRemove_Legacy = New System.Windows.Forms.Button()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblPubYearTag = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblLatexTag = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbLatexSceneDivider = New System.Windows.Forms.ComboBox()
        Me.cmdPickLatexHeader = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.cmbBookStyle = New System.Windows.Forms.ComboBox()
        Me.cmbBookSize = New System.Windows.Forms.ComboBox()
        Me.cmdLatexSettings = New System.Windows.Forms.Button()
        Me.optDefaults = New System.Windows.Forms.RadioButton()
        Me.optOverride = New System.Windows.Forms.RadioButton()
        Me.GroupBoxOverride = New System.Windows.Forms.GroupBox()
        Me.txtLatexFileOverride = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkNoLatexAuthor = New System.Windows.Forms.CheckBox()
        Me.chkSuppressLatexPageNumbers = New System.Windows.Forms.CheckBox()
        Me.chkLatexSuppressTitles = New System.Windows.Forms.CheckBox()
        Me.chkLatexSingleQuotes = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBoxOverride.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLatexFile
        '
        Me.lblLatexFile.Location = New System.Drawing.Point(217, 87)
        Me.lblLatexFile.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLatexFile.Name = "lblLatexFile"
        Me.lblLatexFile.Size = New System.Drawing.Size(311, 19)
        Me.lblLatexFile.TabIndex = 9
        Me.lblLatexFile.Text = "-"
        Me.lblLatexFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdAddLatex_Legacy
        '
        Me.cmdAddLatex_Legacy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAddLatex_Legacy.Location = New System.Drawing.Point(659, 81)
        Me.cmdAddLatex_Legacy.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdAddLatex_Legacy.Name = "cmdAddLatex_Legacy"
        Me.cmdAddLatex_Legacy.Size = New System.Drawing.Size(125, 32)
        Me.cmdAddLatex_Legacy.TabIndex = 8
        Me.cmdAddLatex_Legacy.Text = "Add another"
        Me.cmdAddLatex_Legacy.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(21, 44)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(188, 19)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Choose LaTeX header file:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbLatexHeaders_Legacy
        '
        Me.cmbLatexHeaders_Legacy.FormattingEnabled = True
        Me.cmbLatexHeaders_Legacy.Location = New System.Drawing.Point(221, 41)
        Me.cmbLatexHeaders_Legacy.Margin = New System.Windows.Forms.Padding(6)
        Me.cmbLatexHeaders_Legacy.Name = "cmbLatexHeaders_Legacy"
        Me.cmbLatexHeaders_Legacy.Size = New System.Drawing.Size(563, 24)
        Me.cmbLatexHeaders_Legacy.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.cmbLatexHeaders_Legacy, "Select the header file you want to use with this profile")
        '
        'txtPubVar
        '
        Me.txtPubVar.Location = New System.Drawing.Point(602, 92)
        Me.txtPubVar.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPubVar.Name = "txtPubVar"
        Me.txtPubVar.Size = New System.Drawing.Size(133, 25)
        Me.txtPubVar.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.txtPubVar, "Override the contents of the publication year variable")
        '
        'txtISBNVar
        '
        Me.txtISBNVar.Location = New System.Drawing.Point(193, 92)
        Me.txtISBNVar.Margin = New System.Windows.Forms.Padding(4)
        Me.txtISBNVar.Name = "txtISBNVar"
        Me.txtISBNVar.Size = New System.Drawing.Size(133, 25)
        Me.txtISBNVar.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.txtISBNVar, "Name of the ISBN variable from Project Variables. NOT the ISBN itself. Can be le" &
        "ft blank.")
        '
        'cmdRemove_Legacy
        '
        Me.cmdRemove_Legacy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdRemove_Legacy.Location = New System.Drawing.Point(553, 81)
        Me.cmdRemove_Legacy.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdRemove_Legacy.Name = "cmdRemove_Legacy"
        Me.cmdRemove_Legacy.Size = New System.Drawing.Size(98, 32)
        Me.cmdRemove_Legacy.TabIndex = 8
        Me.cmdRemove_Legacy.Text = "Remove"
        Me.cmdRemove_Legacy.UseVisualStyleBackColor = True
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(192, 20)
        Me.txtTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(394, 25)
        Me.txtTitle.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(54, 87)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(155, 19)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Selected header:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(205, 49)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(238, 19)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "E.g. 5.25 x 8.5 paperback"
        '
        'lblPubYearTag
        '
        Me.lblPubYearTag.Location = New System.Drawing.Point(599, 121)
        Me.lblPubYearTag.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPubYearTag.Name = "lblPubYearTag"
        Me.lblPubYearTag.Size = New System.Drawing.Size(193, 19)
        Me.lblPubYearTag.TabIndex = 17
        Me.lblPubYearTag.Text = "(Use [XXX] in scene text)"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(409, 94)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(185, 19)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Publication Year Variable:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLatexTag
        '
        Me.lblLatexTag.Location = New System.Drawing.Point(190, 121)
        Me.lblLatexTag.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLatexTag.Name = "lblLatexTag"
        Me.lblLatexTag.Size = New System.Drawing.Size(199, 19)
        Me.lblLatexTag.TabIndex = 17
        Me.lblLatexTag.Text = "(Use [@@@] in scene text)"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(20, 95)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(165, 19)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "ISBN Variable:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(75, 24)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 19)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Exporter Title:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbLatexSceneDivider
        '
        Me.cmbLatexSceneDivider.FormattingEnabled = True
        Me.cmbLatexSceneDivider.Items.AddRange(New Object() {"", "*", "* * *", "#", "\begin{center} \includegraphics[width=0.6in]{SceneSepLine.png} \par \hbo" &
                                                 "x{} \end{center}", "\begin{center} \includegraphics[width=0.6in]{SceneSepDash.png} \par \hbox{} \end{cent" &
                                                 "er}"})
        Me.cmbLatexSceneDivider.Location = New System.Drawing.Point(233, 125)
        Me.cmbLatexSceneDivider.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbLatexSceneDivider.Name = "cmbLatexSceneDivider"
        Me.cmbLatexSceneDivider.Size = New System.Drawing.Size(465, 24)
        Me.cmbLatexSceneDivider.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.cmbLatexSceneDivider, "You can include Latex code here if you wrap it in <TEX and /TEX> tags")
        '
        'cmdPickLatexHeader
        '
        Me.cmdPickLatexHeader.Location = New System.Drawing.Point(624, 166)
        Me.cmdPickLatexHeader.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmdPickLatexHeader.Name = "cmdPickLatexHeader"
        Me.cmdPickLatexHeader.Size = New System.Drawing.Size(74, 26)
        Me.cmdPickLatexHeader.TabIndex = 2
        Me.cmdPickLatexHeader.Text = "..."
        Me.ToolTip1.SetToolTip(Me.cmdPickLatexHeader, "Clones a default header so you can edit it")
        Me.cmdPickLatexHeader.UseVisualStyleBackColor = True
        Me.cmdPickLatexHeader.Visible = False
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(728, 554)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(96, 44)
        Me.cmdSave.TabIndex = 11
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(23, 554)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(96, 44)
        Me.cmdCancel.TabIndex = 12
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(821, 535)
        Me.TabControl1.TabIndex = 13
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.cmbBookStyle)
        Me.TabPage1.Controls.Add(Me.cmbBookSize)
        Me.TabPage1.Controls.Add(Me.cmdLatexSettings)
        Me.TabPage1.Controls.Add(Me.optDefaults)
        Me.TabPage1.Controls.Add(Me.optOverride)
        Me.TabPage1.Controls.Add(Me.GroupBoxOverride)
        Me.TabPage1.Controls.Add(Me.txtPubVar)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.txtISBNVar)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.lblLatexTag)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.txtTitle)
        Me.TabPage1.Controls.Add(Me.lblPubYearTag)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(813, 506)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Details"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'cmbBookStyle
        '
        Me.cmbBookStyle.FormattingEnabled = True
        Me.cmbBookStyle.Location = New System.Drawing.Point(516, 167)
        Me.cmbBookStyle.Name = "cmbBookStyle"
        Me.cmbBookStyle.Size = New System.Drawing.Size(280, 24)
        Me.cmbBookStyle.TabIndex = 23
        '
        'cmbBookSize
        '
        Me.cmbBookSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBookSize.FormattingEnabled = True
        Me.cmbBookSize.Location = New System.Drawing.Point(192, 167)
        Me.cmbBookSize.Name = "cmbBookSize"
        Me.cmbBookSize.Size = New System.Drawing.Size(197, 24)
        Me.cmbBookSize.TabIndex = 23
        '
        'cmdLatexSettings
        '
        Me.cmdLatexSettings.Location = New System.Drawing.Point(485, 224)
        Me.cmdLatexSettings.Name = "cmdLatexSettings"
        Me.cmdLatexSettings.Size = New System.Drawing.Size(154, 30)
        Me.cmdLatexSettings.TabIndex = 22
        Me.cmdLatexSettings.Text = "Edit Defaults"
        Me.cmdLatexSettings.UseVisualStyleBackColor = True
        '
        'optDefaults
        '
        Me.optDefaults.AutoSize = True
        Me.optDefaults.Checked = True
        Me.optDefaults.Location = New System.Drawing.Point(72, 229)
        Me.optDefaults.Name = "optDefaults"
        Me.optDefaults.Size = New System.Drawing.Size(153, 20)
        Me.optDefaults.TabIndex = 21
        Me.optDefaults.TabStop = True
        Me.optDefaults.Text = "Use Project Defaults"
        Me.optDefaults.UseVisualStyleBackColor = True
        '
        'optOverride
        '
        Me.optOverride.AutoSize = True
        Me.optOverride.Location = New System.Drawing.Point(254, 229)
        Me.optOverride.Name = "optOverride"
        Me.optOverride.Size = New System.Drawing.Size(184, 20)
        Me.optOverride.TabIndex = 21
        Me.optOverride.Text = "Override Project Defaults"
        Me.optOverride.UseVisualStyleBackColor = True
        '
        'GroupBoxOverride
        '
        Me.GroupBoxOverride.Controls.Add(Me.txtLatexFileOverride)
        Me.GroupBoxOverride.Controls.Add(Me.cmdPickLatexHeader)
        Me.GroupBoxOverride.Controls.Add(Me.Label7)
        Me.GroupBoxOverride.Controls.Add(Me.Label8)
        Me.GroupBoxOverride.Controls.Add(Me.cmbLatexSceneDivider)
        Me.GroupBoxOverride.Controls.Add(Me.chkNoLatexAuthor)
        Me.GroupBoxOverride.Controls.Add(Me.chkSuppressLatexPageNumbers)
        Me.GroupBoxOverride.Controls.Add(Me.chkLatexSuppressTitles)
        Me.GroupBoxOverride.Controls.Add(Me.chkLatexSingleQuotes)
        Me.GroupBoxOverride.Location = New System.Drawing.Point(23, 270)
        Me.GroupBoxOverride.Name = "GroupBoxOverride"
        Me.GroupBoxOverride.Size = New System.Drawing.Size(773, 211)
        Me.GroupBoxOverride.TabIndex = 20
        Me.GroupBoxOverride.TabStop = False
        Me.GroupBoxOverride.Text = "Settings for the New exporter"
        Me.GroupBoxOverride.Visible = False
        '
        'txtLatexFileOverride
        '
        Me.txtLatexFileOverride.Location = New System.Drawing.Point(233, 168)
        Me.txtLatexFileOverride.Name = "txtLatexFileOverride"
        Me.txtLatexFileOverride.Size = New System.Drawing.Size(384, 25)
        Me.txtLatexFileOverride.TabIndex = 36
        Me.txtLatexFileOverride.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(80, 177)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(122, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Latex Header File:"
        Me.Label7.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(73, 128)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(137, 16)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "Latex Scene Divider:"
        '
        'chkNoLatexAuthor
        '
        Me.chkNoLatexAuthor.AutoSize = True
        Me.chkNoLatexAuthor.Location = New System.Drawing.Point(17, 77)
        Me.chkNoLatexAuthor.Margin = New System.Windows.Forms.Padding(4)
        Me.chkNoLatexAuthor.Name = "chkNoLatexAuthor"
        Me.chkNoLatexAuthor.Size = New System.Drawing.Size(322, 20)
        Me.chkNoLatexAuthor.TabIndex = 29
        Me.chkNoLatexAuthor.Text = "Do not include Author and Title in Latex header"
        Me.chkNoLatexAuthor.UseVisualStyleBackColor = True
        '
        'chkSuppressLatexPageNumbers
        '
        Me.chkSuppressLatexPageNumbers.AutoSize = True
        Me.chkSuppressLatexPageNumbers.Checked = True
        Me.chkSuppressLatexPageNumbers.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSuppressLatexPageNumbers.Location = New System.Drawing.Point(415, 77)
        Me.chkSuppressLatexPageNumbers.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSuppressLatexPageNumbers.Name = "chkSuppressLatexPageNumbers"
        Me.chkSuppressLatexPageNumbers.Size = New System.Drawing.Size(341, 20)
        Me.chkSuppressLatexPageNumbers.TabIndex = 30
        Me.chkSuppressLatexPageNumbers.Text = "Suppress page numbers in front- and back-matter"
        Me.chkSuppressLatexPageNumbers.UseVisualStyleBackColor = True
        '
        'chkLatexSuppressTitles
        '
        Me.chkLatexSuppressTitles.AutoSize = True
        Me.chkLatexSuppressTitles.Location = New System.Drawing.Point(415, 38)
        Me.chkLatexSuppressTitles.Margin = New System.Windows.Forms.Padding(4)
        Me.chkLatexSuppressTitles.Name = "chkLatexSuppressTitles"
        Me.chkLatexSuppressTitles.Size = New System.Drawing.Size(189, 20)
        Me.chkLatexSuppressTitles.TabIndex = 31
        Me.chkLatexSuppressTitles.Text = "Suppress all chapter titles"
        Me.chkLatexSuppressTitles.UseVisualStyleBackColor = True
        '
        'chkLatexSingleQuotes
        '
        Me.chkLatexSingleQuotes.AutoSize = True
        Me.chkLatexSingleQuotes.Location = New System.Drawing.Point(17, 38)
        Me.chkLatexSingleQuotes.Margin = New System.Windows.Forms.Padding(4)
        Me.chkLatexSingleQuotes.Name = "chkLatexSingleQuotes"
        Me.chkLatexSingleQuotes.Size = New System.Drawing.Size(347, 20)
        Me.chkLatexSingleQuotes.TabIndex = 32
        Me.chkLatexSingleQuotes.Text = "Convert Double Quotes (" & Global.Microsoft.VisualBasic.ChrW(34) & ") to single in exported file"
        Me.chkLatexSingleQuotes.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(409, 169)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 19)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Book Style:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(69, 169)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(116, 19)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Book Size:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(813, 506)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Legacy Settings"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblLatexFile)
        Me.GroupBox1.Controls.Add(Me.cmdRemove_Legacy)
        Me.GroupBox1.Controls.Add(Me.cmdAddLatex_Legacy)
        Me.GroupBox1.Controls.Add(Me.cmbLatexHeaders_Legacy)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 18)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(793, 127)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Legacy settings for the old exporter"
        '
        'cmdExport
        '
        Me.cmdExport.Location = New System.Drawing.Point(587, 554)
        Me.cmdExport.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(96, 44)
        Me.cmdExport.TabIndex = 14
        Me.cmdExport.Text = "Export"
        Me.cmdExport.UseVisualStyleBackColor = True
        '
        'cmdImport
        '
        Me.cmdImport.Location = New System.Drawing.Point(440, 554)
        Me.cmdImport.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(96, 44)
        Me.cmdImport.TabIndex = 15
        Me.cmdImport.Text = "Import"
        Me.cmdImport.UseVisualStyleBackColor = True
        '
        'frmEditLatexRecipe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(845, 611)
        Me.Controls.Add(Me.cmdImport)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "frmEditLatexRecipe"
        Me.Text = "Latex Exporter Definition"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBoxOverride.ResumeLayout(False)
        Me.GroupBoxOverride.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLatexFile As System.Windows.Forms.Label
    Friend WithEvents cmdAddLatex_Legacy As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbLatexHeaders_Legacy As System.Windows.Forms.ComboBox
    Friend WithEvents txtISBNVar As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblLatexTag As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdRemove_Legacy As System.Windows.Forms.Button
    Friend WithEvents txtPubVar As System.Windows.Forms.TextBox
    Friend WithEvents lblPubYearTag As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxOverride As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbLatexSceneDivider As System.Windows.Forms.ComboBox
    Friend WithEvents chkNoLatexAuthor As System.Windows.Forms.CheckBox
    Friend WithEvents chkSuppressLatexPageNumbers As System.Windows.Forms.CheckBox
    Friend WithEvents chkLatexSuppressTitles As System.Windows.Forms.CheckBox
    Friend WithEvents chkLatexSingleQuotes As System.Windows.Forms.CheckBox
    Friend WithEvents optDefaults As System.Windows.Forms.RadioButton
    Friend WithEvents optOverride As System.Windows.Forms.RadioButton
    Friend WithEvents cmdLatexSettings As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdPickLatexHeader As Button
    Friend WithEvents txtLatexFileOverride As TextBox
    Friend WithEvents cmbBookStyle As ComboBox
    Friend WithEvents cmbBookSize As ComboBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
End Class
