<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLatexProfile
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
        Me.components = New System.ComponentModel.Container
        Me.lblLatexFile = New System.Windows.Forms.Label
        Me.cmdAddLatex = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbLatexExporters = New System.Windows.Forms.ComboBox
        Me.txtPubVar = New System.Windows.Forms.TextBox
        Me.txtISBNVar = New System.Windows.Forms.TextBox
        Me.cmdRemove = New System.Windows.Forms.Button
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblPubYearTag = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblLatexTag = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ListActiveTags = New System.Windows.Forms.ListBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtTag = New System.Windows.Forms.TextBox
        Me.ListAllTags = New System.Windows.Forms.ListBox
        Me.cmdDeleteSelected = New System.Windows.Forms.Button
        Me.cmdAddUpdate = New System.Windows.Forms.Button
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLatexFile
        '
        Me.lblLatexFile.Location = New System.Drawing.Point(226, 254)
        Me.lblLatexFile.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLatexFile.Name = "lblLatexFile"
        Me.lblLatexFile.Size = New System.Drawing.Size(311, 19)
        Me.lblLatexFile.TabIndex = 9
        Me.lblLatexFile.Text = "-"
        Me.lblLatexFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdAddLatex
        '
        Me.cmdAddLatex.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAddLatex.Location = New System.Drawing.Point(668, 248)
        Me.cmdAddLatex.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdAddLatex.Name = "cmdAddLatex"
        Me.cmdAddLatex.Size = New System.Drawing.Size(125, 32)
        Me.cmdAddLatex.TabIndex = 8
        Me.cmdAddLatex.Text = "Add another"
        Me.cmdAddLatex.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(20, 211)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(198, 19)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Choose LaTeX header file:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbLatexExporters
        '
        Me.cmbLatexExporters.FormattingEnabled = True
        Me.cmbLatexExporters.Location = New System.Drawing.Point(230, 208)
        Me.cmbLatexExporters.Margin = New System.Windows.Forms.Padding(6)
        Me.cmbLatexExporters.Name = "cmbLatexExporters"
        Me.cmbLatexExporters.Size = New System.Drawing.Size(563, 25)
        Me.cmbLatexExporters.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.cmbLatexExporters, "Select the header file you want to use with this profile")
        '
        'txtPubVar
        '
        Me.txtPubVar.Location = New System.Drawing.Point(334, 152)
        Me.txtPubVar.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPubVar.Name = "txtPubVar"
        Me.txtPubVar.Size = New System.Drawing.Size(179, 25)
        Me.txtPubVar.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.txtPubVar, "Override the contents of the publication year variable")
        '
        'txtISBNVar
        '
        Me.txtISBNVar.Location = New System.Drawing.Point(334, 104)
        Me.txtISBNVar.Margin = New System.Windows.Forms.Padding(4)
        Me.txtISBNVar.Name = "txtISBNVar"
        Me.txtISBNVar.Size = New System.Drawing.Size(179, 25)
        Me.txtISBNVar.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.txtISBNVar, "Name of the ISBN variable from Project Variables. NOT the ISBN itself. Can be lef" & _
                "t blank.")
        '
        'cmdRemove
        '
        Me.cmdRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdRemove.Location = New System.Drawing.Point(562, 248)
        Me.cmdRemove.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(98, 32)
        Me.cmdRemove.TabIndex = 8
        Me.cmdRemove.Text = "Remove"
        Me.cmdRemove.UseVisualStyleBackColor = True
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(334, 54)
        Me.txtTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(179, 25)
        Me.txtTitle.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(63, 254)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(155, 19)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Selected file:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(521, 58)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(238, 19)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "E.g. 5.25 x 8.5 paperback"
        '
        'lblPubYearTag
        '
        Me.lblPubYearTag.Location = New System.Drawing.Point(521, 155)
        Me.lblPubYearTag.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPubYearTag.Name = "lblPubYearTag"
        Me.lblPubYearTag.Size = New System.Drawing.Size(238, 19)
        Me.lblPubYearTag.TabIndex = 17
        Me.lblPubYearTag.Text = "(Use [XXX] in the project)"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(19, 155)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(307, 19)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Publication Year Variable:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLatexTag
        '
        Me.lblLatexTag.Location = New System.Drawing.Point(521, 107)
        Me.lblLatexTag.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLatexTag.Name = "lblLatexTag"
        Me.lblLatexTag.Size = New System.Drawing.Size(253, 19)
        Me.lblLatexTag.TabIndex = 17
        Me.lblLatexTag.Text = "(Use [@@@] in the project)"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(87, 107)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(239, 19)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "ISBN Variable:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(88, 58)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(238, 19)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Exporter Title:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(721, 448)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(96, 44)
        Me.cmdSave.TabIndex = 11
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(16, 448)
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
        Me.TabControl1.Size = New System.Drawing.Size(821, 410)
        Me.TabControl1.TabIndex = 13
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblLatexFile)
        Me.TabPage1.Controls.Add(Me.txtPubVar)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.txtISBNVar)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.cmdRemove)
        Me.TabPage1.Controls.Add(Me.lblLatexTag)
        Me.TabPage1.Controls.Add(Me.cmdAddLatex)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.txtTitle)
        Me.TabPage1.Controls.Add(Me.cmbLatexExporters)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.lblPubYearTag)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Location = New System.Drawing.Point(4, 26)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(813, 380)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Details"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Controls.Add(Me.Label29)
        Me.TabPage2.Controls.Add(Me.Label28)
        Me.TabPage2.Location = New System.Drawing.Point(4, 26)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(813, 380)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Tags"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ListActiveTags)
        Me.GroupBox2.Location = New System.Drawing.Point(45, 45)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(230, 286)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tag Filter"
        '
        'ListActiveTags
        '
        Me.ListActiveTags.AllowDrop = True
        Me.ListActiveTags.FormattingEnabled = True
        Me.ListActiveTags.ItemHeight = 17
        Me.ListActiveTags.Location = New System.Drawing.Point(16, 26)
        Me.ListActiveTags.Name = "ListActiveTags"
        Me.ListActiveTags.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListActiveTags.Size = New System.Drawing.Size(196, 242)
        Me.ListActiveTags.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtTag)
        Me.GroupBox1.Controls.Add(Me.ListAllTags)
        Me.GroupBox1.Controls.Add(Me.cmdDeleteSelected)
        Me.GroupBox1.Controls.Add(Me.cmdAddUpdate)
        Me.GroupBox1.Location = New System.Drawing.Point(424, 45)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(347, 286)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "All Exporter Tags"
        '
        'txtTag
        '
        Me.txtTag.Location = New System.Drawing.Point(229, 26)
        Me.txtTag.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtTag.MaxLength = 12
        Me.txtTag.Name = "txtTag"
        Me.txtTag.Size = New System.Drawing.Size(102, 25)
        Me.txtTag.TabIndex = 10
        '
        'ListAllTags
        '
        Me.ListAllTags.AllowDrop = True
        Me.ListAllTags.FormattingEnabled = True
        Me.ListAllTags.ItemHeight = 17
        Me.ListAllTags.Location = New System.Drawing.Point(6, 26)
        Me.ListAllTags.Name = "ListAllTags"
        Me.ListAllTags.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListAllTags.Size = New System.Drawing.Size(217, 242)
        Me.ListAllTags.TabIndex = 0
        '
        'cmdDeleteSelected
        '
        Me.cmdDeleteSelected.Location = New System.Drawing.Point(229, 210)
        Me.cmdDeleteSelected.Name = "cmdDeleteSelected"
        Me.cmdDeleteSelected.Size = New System.Drawing.Size(102, 60)
        Me.cmdDeleteSelected.TabIndex = 1
        Me.cmdDeleteSelected.Text = "Delete Selected"
        Me.cmdDeleteSelected.UseVisualStyleBackColor = True
        '
        'cmdAddUpdate
        '
        Me.cmdAddUpdate.Location = New System.Drawing.Point(244, 59)
        Me.cmdAddUpdate.Name = "cmdAddUpdate"
        Me.cmdAddUpdate.Size = New System.Drawing.Size(75, 29)
        Me.cmdAddUpdate.TabIndex = 1
        Me.cmdAddUpdate.Text = "Add"
        Me.cmdAddUpdate.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(439, -23)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(332, 32)
        Me.Label29.TabIndex = 14
        Me.Label29.Text = "This list shows all available project tags."
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(41, -23)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(300, 32)
        Me.Label28.TabIndex = 15
        Me.Label28.Text = "Tags in this list affect the output"
        '
        'frmLatexProfile
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(845, 505)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "frmLatexProfile"
        Me.Text = "Latex Exporter Definition"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLatexFile As System.Windows.Forms.Label
    Friend WithEvents cmdAddLatex As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbLatexExporters As System.Windows.Forms.ComboBox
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
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents txtPubVar As System.Windows.Forms.TextBox
    Friend WithEvents lblPubYearTag As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ListActiveTags As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtTag As System.Windows.Forms.TextBox
    Friend WithEvents ListAllTags As System.Windows.Forms.ListBox
    Friend WithEvents cmdDeleteSelected As System.Windows.Forms.Button
    Friend WithEvents cmdAddUpdate As System.Windows.Forms.Button
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
End Class
