<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditPreset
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
        Me.components = New System.ComponentModel.Container()
        Me.lblExport = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbPresets = New System.Windows.Forms.ComboBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.txtExportName = New System.Windows.Forms.TextBox()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.lstExport = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lstDoNotExport = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtExportFilename = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkCreateMobi = New System.Windows.Forms.CheckBox()
        Me.chkCreateEpub = New System.Windows.Forms.CheckBox()
        Me.fraMobiEpub = New System.Windows.Forms.GroupBox()
        Me.cmdEditMobiEpub = New System.Windows.Forms.Button()
        Me.cmbEbookExporters = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdEditLatex = New System.Windows.Forms.Button()
        Me.cmbLatexRecipes = New System.Windows.Forms.ComboBox()
        Me.txtIncludeLine = New System.Windows.Forms.TextBox()
        Me.fraMobiEpub.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblExport
        '
        Me.lblExport.AutoSize = True
        Me.lblExport.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblExport.Location = New System.Drawing.Point(10, 60)
        Me.lblExport.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblExport.Name = "lblExport"
        Me.lblExport.Size = New System.Drawing.Size(149, 16)
        Me.lblExport.TabIndex = 1
        Me.lblExport.Text = "Export these chapters:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(384, 60)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(194, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Do not export these chapters:"
        '
        'cmbPresets
        '
        Me.cmbPresets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPresets.FormattingEnabled = True
        Me.cmbPresets.Location = New System.Drawing.Point(195, 24)
        Me.cmbPresets.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.cmbPresets.Name = "cmbPresets"
        Me.cmbPresets.Size = New System.Drawing.Size(228, 24)
        Me.cmbPresets.TabIndex = 2
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(679, 533)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(65, 31)
        Me.cmdSave.TabIndex = 3
        Me.cmdSave.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.cmdSave, "If you change the filter name before saving, it will create a new filter")
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'txtExportName
        '
        Me.txtExportName.Location = New System.Drawing.Point(518, 537)
        Me.txtExportName.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtExportName.Name = "txtExportName"
        Me.txtExportName.Size = New System.Drawing.Size(156, 25)
        Me.txtExportName.TabIndex = 4
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(445, 22)
        Me.cmdDelete.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(103, 27)
        Me.cmdDelete.TabIndex = 3
        Me.cmdDelete.Text = "Delete"
        Me.ToolTip1.SetToolTip(Me.cmdDelete, "Delete the selected preset")
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'lstExport
        '
        Me.lstExport.AllowDrop = True
        Me.lstExport.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lstExport.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstExport.HideSelection = False
        Me.lstExport.Location = New System.Drawing.Point(10, 82)
        Me.lstExport.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.lstExport.Name = "lstExport"
        Me.lstExport.Size = New System.Drawing.Size(352, 303)
        Me.lstExport.TabIndex = 5
        Me.lstExport.UseCompatibleStateImageBehavior = False
        Me.lstExport.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 300
        '
        'lstDoNotExport
        '
        Me.lstDoNotExport.AllowDrop = True
        Me.lstDoNotExport.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.lstDoNotExport.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstDoNotExport.HideSelection = False
        Me.lstDoNotExport.Location = New System.Drawing.Point(387, 82)
        Me.lstDoNotExport.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.lstDoNotExport.Name = "lstDoNotExport"
        Me.lstDoNotExport.Size = New System.Drawing.Size(352, 303)
        Me.lstDoNotExport.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.lstDoNotExport, "Drag and drop from the other list to add")
        Me.lstDoNotExport.UseCompatibleStateImageBehavior = False
        Me.lstDoNotExport.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Width = 300
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(388, 540)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(126, 19)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Preset Name:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtExportFilename
        '
        Me.txtExportFilename.Location = New System.Drawing.Point(511, 428)
        Me.txtExportFilename.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtExportFilename.Name = "txtExportFilename"
        Me.txtExportFilename.Size = New System.Drawing.Size(228, 25)
        Me.txtExportFilename.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(387, 431)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 19)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Export Filename:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(400, 456)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(339, 38)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "(Don't include the path or file extension)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(32, 27)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(158, 19)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Choose preset:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkCreateMobi
        '
        Me.chkCreateMobi.AutoSize = True
        Me.chkCreateMobi.Location = New System.Drawing.Point(18, 30)
        Me.chkCreateMobi.Name = "chkCreateMobi"
        Me.chkCreateMobi.Size = New System.Drawing.Size(103, 20)
        Me.chkCreateMobi.TabIndex = 16
        Me.chkCreateMobi.Text = "Create Mobi"
        Me.ToolTip1.SetToolTip(Me.chkCreateMobi, "Overrides setting in the exporter")
        Me.chkCreateMobi.UseVisualStyleBackColor = True
        '
        'chkCreateEpub
        '
        Me.chkCreateEpub.AutoSize = True
        Me.chkCreateEpub.Location = New System.Drawing.Point(164, 30)
        Me.chkCreateEpub.Name = "chkCreateEpub"
        Me.chkCreateEpub.Size = New System.Drawing.Size(106, 20)
        Me.chkCreateEpub.TabIndex = 16
        Me.chkCreateEpub.Text = "Create Epub"
        Me.ToolTip1.SetToolTip(Me.chkCreateEpub, "Overrides setting in the exporter")
        Me.chkCreateEpub.UseVisualStyleBackColor = True
        '
        'fraMobiEpub
        '
        Me.fraMobiEpub.Controls.Add(Me.cmdEditMobiEpub)
        Me.fraMobiEpub.Controls.Add(Me.chkCreateEpub)
        Me.fraMobiEpub.Controls.Add(Me.cmbEbookExporters)
        Me.fraMobiEpub.Controls.Add(Me.chkCreateMobi)
        Me.fraMobiEpub.Location = New System.Drawing.Point(10, 391)
        Me.fraMobiEpub.Name = "fraMobiEpub"
        Me.fraMobiEpub.Size = New System.Drawing.Size(346, 98)
        Me.fraMobiEpub.TabIndex = 15
        Me.fraMobiEpub.TabStop = False
        Me.fraMobiEpub.Text = "Ebook Exporting"
        '
        'cmdEditMobiEpub
        '
        Me.cmdEditMobiEpub.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdEditMobiEpub.Location = New System.Drawing.Point(254, 59)
        Me.cmdEditMobiEpub.Name = "cmdEditMobiEpub"
        Me.cmdEditMobiEpub.Size = New System.Drawing.Size(66, 26)
        Me.cmdEditMobiEpub.TabIndex = 6
        Me.cmdEditMobiEpub.Text = "Edit"
        Me.cmdEditMobiEpub.UseVisualStyleBackColor = True
        '
        'cmbEbookExporters
        '
        Me.cmbEbookExporters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEbookExporters.FormattingEnabled = True
        Me.cmbEbookExporters.Location = New System.Drawing.Point(18, 60)
        Me.cmbEbookExporters.Name = "cmbEbookExporters"
        Me.cmbEbookExporters.Size = New System.Drawing.Size(221, 24)
        Me.cmbEbookExporters.TabIndex = 5
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdEditLatex)
        Me.GroupBox1.Controls.Add(Me.cmbLatexRecipes)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 506)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(346, 58)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Latex Exporting"
        '
        'cmdEditLatex
        '
        Me.cmdEditLatex.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdEditLatex.Location = New System.Drawing.Point(254, 22)
        Me.cmdEditLatex.Name = "cmdEditLatex"
        Me.cmdEditLatex.Size = New System.Drawing.Size(66, 26)
        Me.cmdEditLatex.TabIndex = 6
        Me.cmdEditLatex.Text = "Edit"
        Me.cmdEditLatex.UseVisualStyleBackColor = True
        '
        'cmbLatexRecipes
        '
        Me.cmbLatexRecipes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLatexRecipes.FormattingEnabled = True
        Me.cmbLatexRecipes.Location = New System.Drawing.Point(15, 24)
        Me.cmbLatexRecipes.Name = "cmbLatexRecipes"
        Me.cmbLatexRecipes.Size = New System.Drawing.Size(224, 24)
        Me.cmbLatexRecipes.TabIndex = 5
        '
        'txtIncludeLine
        '
        Me.txtIncludeLine.Location = New System.Drawing.Point(391, 487)
        Me.txtIncludeLine.Name = "txtIncludeLine"
        Me.txtIncludeLine.Size = New System.Drawing.Size(348, 25)
        Me.txtIncludeLine.TabIndex = 16
        '
        'frmEditPreset
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(755, 586)
        Me.Controls.Add(Me.txtIncludeLine)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.fraMobiEpub)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lstDoNotExport)
        Me.Controls.Add(Me.lstExport)
        Me.Controls.Add(Me.txtExportFilename)
        Me.Controls.Add(Me.txtExportName)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmbPresets)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblExport)
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Name = "frmEditPreset"
        Me.Text = "Preset Editor"
        Me.fraMobiEpub.ResumeLayout(False)
        Me.fraMobiEpub.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblExport As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbPresets As System.Windows.Forms.ComboBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents txtExportName As System.Windows.Forms.TextBox
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents lstExport As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstDoNotExport As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtExportFilename As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents fraMobiEpub As System.Windows.Forms.GroupBox
    Friend WithEvents cmdEditMobiEpub As System.Windows.Forms.Button
    Friend WithEvents cmbEbookExporters As System.Windows.Forms.ComboBox
    Friend WithEvents chkCreateMobi As System.Windows.Forms.CheckBox
    Friend WithEvents chkCreateEpub As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdEditLatex As System.Windows.Forms.Button
    Friend WithEvents cmbLatexRecipes As System.Windows.Forms.ComboBox
    Friend WithEvents txtIncludeLine As System.Windows.Forms.TextBox
End Class
