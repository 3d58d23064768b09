<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportSetup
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
        Me.cmbLatex = New System.Windows.Forms.ComboBox()
        Me.cmbEpub = New System.Windows.Forms.ComboBox()
        Me.cmdEditLatexHeader = New System.Windows.Forms.Button()
        Me.cmdExportToEpub = New System.Windows.Forms.Button()
        Me.cmdExportToLatex = New System.Windows.Forms.Button()
        Me.cmbPreset = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdSavePreset = New System.Windows.Forms.Button()
        Me.cmbChapterSet = New System.Windows.Forms.ComboBox()
        Me.cmdEditChapters = New System.Windows.Forms.Button()
        Me.cmdExportToHtml = New System.Windows.Forms.Button()
        Me.cmbTags = New System.Windows.Forms.ComboBox()
        Me.cmdEditTags = New System.Windows.Forms.Button()
        Me.panelChapters = New System.Windows.Forms.Panel()
        Me.PanelExportTags = New System.Windows.Forms.Panel()
        Me.cmdEditEpub = New System.Windows.Forms.Button()
        Me.PanelCSS = New System.Windows.Forms.Panel()
        Me.cmdEditCSS = New System.Windows.Forms.Button()
        Me.cmbCSS = New System.Windows.Forms.ComboBox()
        Me.cmdDeletePreset = New System.Windows.Forms.Button()
        Me.cmdDeleteEpub = New System.Windows.Forms.Button()
        Me.cmdExportText = New System.Windows.Forms.Button()
        Me.cmdExportRTF = New System.Windows.Forms.Button()
        Me.cmdExportDocX = New System.Windows.Forms.Button()
        Me.cmdExportMarkup = New System.Windows.Forms.Button()
        Me.cmdEpubSettings = New System.Windows.Forms.Button()
        Me.cmdAutoAddPresets = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkCSS = New System.Windows.Forms.CheckBox()
        Me.chkTags = New System.Windows.Forms.CheckBox()
        Me.chkChapters = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.TimerClearStatus = New System.Windows.Forms.Timer(Me.components)
        Me.panelChapters.SuspendLayout()
        Me.PanelExportTags.SuspendLayout()
        Me.PanelCSS.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbLatex
        '
        Me.cmbLatex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLatex.FormattingEnabled = True
        Me.cmbLatex.Location = New System.Drawing.Point(245, 512)
        Me.cmbLatex.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmbLatex.Name = "cmbLatex"
        Me.cmbLatex.Size = New System.Drawing.Size(303, 26)
        Me.cmbLatex.TabIndex = 0
        '
        'cmbEpub
        '
        Me.cmbEpub.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEpub.FormattingEnabled = True
        Me.cmbEpub.Location = New System.Drawing.Point(238, 111)
        Me.cmbEpub.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmbEpub.Name = "cmbEpub"
        Me.cmbEpub.Size = New System.Drawing.Size(303, 26)
        Me.cmbEpub.TabIndex = 0
        '
        'cmdEditLatexHeader
        '
        Me.cmdEditLatexHeader.Location = New System.Drawing.Point(569, 507)
        Me.cmdEditLatexHeader.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmdEditLatexHeader.Name = "cmdEditLatexHeader"
        Me.cmdEditLatexHeader.Size = New System.Drawing.Size(96, 34)
        Me.cmdEditLatexHeader.TabIndex = 2
        Me.cmdEditLatexHeader.Text = "Edit"
        Me.cmdEditLatexHeader.UseVisualStyleBackColor = True
        '
        'cmdExportToEpub
        '
        Me.cmdExportToEpub.Location = New System.Drawing.Point(626, 615)
        Me.cmdExportToEpub.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmdExportToEpub.Name = "cmdExportToEpub"
        Me.cmdExportToEpub.Size = New System.Drawing.Size(97, 46)
        Me.cmdExportToEpub.TabIndex = 3
        Me.cmdExportToEpub.Text = "Epub"
        Me.cmdExportToEpub.UseVisualStyleBackColor = True
        '
        'cmdExportToLatex
        '
        Me.cmdExportToLatex.Location = New System.Drawing.Point(521, 615)
        Me.cmdExportToLatex.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmdExportToLatex.Name = "cmdExportToLatex"
        Me.cmdExportToLatex.Size = New System.Drawing.Size(97, 46)
        Me.cmdExportToLatex.TabIndex = 3
        Me.cmdExportToLatex.Text = "LaTeX"
        Me.cmdExportToLatex.UseVisualStyleBackColor = True
        '
        'cmbPreset
        '
        Me.cmbPreset.FormattingEnabled = True
        Me.cmbPreset.Location = New System.Drawing.Point(236, 32)
        Me.cmbPreset.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmbPreset.Name = "cmbPreset"
        Me.cmbPreset.Size = New System.Drawing.Size(305, 26)
        Me.cmbPreset.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(137, 35)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 18)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Preset"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdSavePreset
        '
        Me.cmdSavePreset.Location = New System.Drawing.Point(564, 27)
        Me.cmdSavePreset.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmdSavePreset.Name = "cmdSavePreset"
        Me.cmdSavePreset.Size = New System.Drawing.Size(96, 35)
        Me.cmdSavePreset.TabIndex = 2
        Me.cmdSavePreset.Text = "Save"
        Me.cmdSavePreset.UseVisualStyleBackColor = True
        '
        'cmbChapterSet
        '
        Me.cmbChapterSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChapterSet.FormattingEnabled = True
        Me.cmbChapterSet.Location = New System.Drawing.Point(8, 14)
        Me.cmbChapterSet.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmbChapterSet.Name = "cmbChapterSet"
        Me.cmbChapterSet.Size = New System.Drawing.Size(371, 26)
        Me.cmbChapterSet.TabIndex = 0
        '
        'cmdEditChapters
        '
        Me.cmdEditChapters.Location = New System.Drawing.Point(387, 8)
        Me.cmdEditChapters.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmdEditChapters.Name = "cmdEditChapters"
        Me.cmdEditChapters.Size = New System.Drawing.Size(96, 35)
        Me.cmdEditChapters.TabIndex = 2
        Me.cmdEditChapters.Text = "Edit"
        Me.cmdEditChapters.UseVisualStyleBackColor = True
        '
        'cmdExportToHtml
        '
        Me.cmdExportToHtml.Location = New System.Drawing.Point(416, 615)
        Me.cmdExportToHtml.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmdExportToHtml.Name = "cmdExportToHtml"
        Me.cmdExportToHtml.Size = New System.Drawing.Size(97, 46)
        Me.cmdExportToHtml.TabIndex = 3
        Me.cmdExportToHtml.Text = "HTML"
        Me.cmdExportToHtml.UseVisualStyleBackColor = True
        '
        'cmbTags
        '
        Me.cmbTags.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTags.FormattingEnabled = True
        Me.cmbTags.Location = New System.Drawing.Point(10, 15)
        Me.cmbTags.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmbTags.Name = "cmbTags"
        Me.cmbTags.Size = New System.Drawing.Size(370, 26)
        Me.cmbTags.TabIndex = 0
        '
        'cmdEditTags
        '
        Me.cmdEditTags.Location = New System.Drawing.Point(388, 10)
        Me.cmdEditTags.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmdEditTags.Name = "cmdEditTags"
        Me.cmdEditTags.Size = New System.Drawing.Size(96, 35)
        Me.cmdEditTags.TabIndex = 2
        Me.cmdEditTags.Text = "Edit"
        Me.cmdEditTags.UseVisualStyleBackColor = True
        '
        'panelChapters
        '
        Me.panelChapters.Controls.Add(Me.cmbChapterSet)
        Me.panelChapters.Controls.Add(Me.cmdEditChapters)
        Me.panelChapters.Location = New System.Drawing.Point(181, 312)
        Me.panelChapters.Name = "panelChapters"
        Me.panelChapters.Size = New System.Drawing.Size(496, 54)
        Me.panelChapters.TabIndex = 4
        Me.panelChapters.Visible = False
        '
        'PanelExportTags
        '
        Me.PanelExportTags.Controls.Add(Me.cmbTags)
        Me.PanelExportTags.Controls.Add(Me.cmdEditTags)
        Me.PanelExportTags.Location = New System.Drawing.Point(181, 239)
        Me.PanelExportTags.Name = "PanelExportTags"
        Me.PanelExportTags.Size = New System.Drawing.Size(496, 54)
        Me.PanelExportTags.TabIndex = 5
        Me.PanelExportTags.Visible = False
        '
        'cmdEditEpub
        '
        Me.cmdEditEpub.Location = New System.Drawing.Point(562, 106)
        Me.cmdEditEpub.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmdEditEpub.Name = "cmdEditEpub"
        Me.cmdEditEpub.Size = New System.Drawing.Size(96, 35)
        Me.cmdEditEpub.TabIndex = 2
        Me.cmdEditEpub.Text = "Edit"
        Me.cmdEditEpub.UseVisualStyleBackColor = True
        '
        'PanelCSS
        '
        Me.PanelCSS.Controls.Add(Me.cmdEditCSS)
        Me.PanelCSS.Controls.Add(Me.cmbCSS)
        Me.PanelCSS.Location = New System.Drawing.Point(181, 385)
        Me.PanelCSS.Name = "PanelCSS"
        Me.PanelCSS.Size = New System.Drawing.Size(496, 54)
        Me.PanelCSS.TabIndex = 4
        Me.PanelCSS.Visible = False
        '
        'cmdEditCSS
        '
        Me.cmdEditCSS.Location = New System.Drawing.Point(388, 11)
        Me.cmdEditCSS.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmdEditCSS.Name = "cmdEditCSS"
        Me.cmdEditCSS.Size = New System.Drawing.Size(96, 34)
        Me.cmdEditCSS.TabIndex = 3
        Me.cmdEditCSS.Text = "Edit"
        Me.cmdEditCSS.UseVisualStyleBackColor = True
        '
        'cmbCSS
        '
        Me.cmbCSS.FormattingEnabled = True
        Me.cmbCSS.Location = New System.Drawing.Point(10, 16)
        Me.cmbCSS.Name = "cmbCSS"
        Me.cmbCSS.Size = New System.Drawing.Size(370, 26)
        Me.cmbCSS.TabIndex = 0
        '
        'cmdDeletePreset
        '
        Me.cmdDeletePreset.Location = New System.Drawing.Point(685, 27)
        Me.cmdDeletePreset.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmdDeletePreset.Name = "cmdDeletePreset"
        Me.cmdDeletePreset.Size = New System.Drawing.Size(34, 35)
        Me.cmdDeletePreset.TabIndex = 2
        Me.cmdDeletePreset.Text = "X"
        Me.cmdDeletePreset.UseVisualStyleBackColor = True
        '
        'cmdDeleteEpub
        '
        Me.cmdDeleteEpub.Location = New System.Drawing.Point(685, 106)
        Me.cmdDeleteEpub.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmdDeleteEpub.Name = "cmdDeleteEpub"
        Me.cmdDeleteEpub.Size = New System.Drawing.Size(34, 35)
        Me.cmdDeleteEpub.TabIndex = 2
        Me.cmdDeleteEpub.Text = "X"
        Me.cmdDeleteEpub.UseVisualStyleBackColor = True
        '
        'cmdExportText
        '
        Me.cmdExportText.Location = New System.Drawing.Point(324, 615)
        Me.cmdExportText.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmdExportText.Name = "cmdExportText"
        Me.cmdExportText.Size = New System.Drawing.Size(84, 46)
        Me.cmdExportText.TabIndex = 3
        Me.cmdExportText.Text = "Text"
        Me.cmdExportText.UseVisualStyleBackColor = True
        '
        'cmdExportRTF
        '
        Me.cmdExportRTF.Location = New System.Drawing.Point(233, 615)
        Me.cmdExportRTF.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmdExportRTF.Name = "cmdExportRTF"
        Me.cmdExportRTF.Size = New System.Drawing.Size(83, 46)
        Me.cmdExportRTF.TabIndex = 3
        Me.cmdExportRTF.Text = "RTF"
        Me.cmdExportRTF.UseVisualStyleBackColor = True
        '
        'cmdExportDocX
        '
        Me.cmdExportDocX.Location = New System.Drawing.Point(130, 615)
        Me.cmdExportDocX.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmdExportDocX.Name = "cmdExportDocX"
        Me.cmdExportDocX.Size = New System.Drawing.Size(97, 46)
        Me.cmdExportDocX.TabIndex = 3
        Me.cmdExportDocX.Text = "DocX"
        Me.cmdExportDocX.UseVisualStyleBackColor = True
        '
        'cmdExportMarkup
        '
        Me.cmdExportMarkup.Location = New System.Drawing.Point(25, 615)
        Me.cmdExportMarkup.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmdExportMarkup.Name = "cmdExportMarkup"
        Me.cmdExportMarkup.Size = New System.Drawing.Size(97, 46)
        Me.cmdExportMarkup.TabIndex = 3
        Me.cmdExportMarkup.Text = "Markup"
        Me.cmdExportMarkup.UseVisualStyleBackColor = True
        '
        'cmdEpubSettings
        '
        Me.cmdEpubSettings.Location = New System.Drawing.Point(562, 160)
        Me.cmdEpubSettings.Name = "cmdEpubSettings"
        Me.cmdEpubSettings.Size = New System.Drawing.Size(151, 33)
        Me.cmdEpubSettings.TabIndex = 3
        Me.cmdEpubSettings.Text = "Project Settings"
        Me.ToolTip1.SetToolTip(Me.cmdEpubSettings, "E,g. set defaults for epub and latex options")
        Me.cmdEpubSettings.UseVisualStyleBackColor = True
        '
        'cmdAutoAddPresets
        '
        Me.cmdAutoAddPresets.Location = New System.Drawing.Point(35, 27)
        Me.cmdAutoAddPresets.Name = "cmdAutoAddPresets"
        Me.cmdAutoAddPresets.Size = New System.Drawing.Size(95, 35)
        Me.cmdAutoAddPresets.TabIndex = 9
        Me.cmdAutoAddPresets.Text = "Auto Add"
        Me.cmdAutoAddPresets.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(84, 515)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(147, 18)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Latex Configuration:"
        '
        'chkCSS
        '
        Me.chkCSS.AutoSize = True
        Me.chkCSS.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCSS.Location = New System.Drawing.Point(92, 403)
        Me.chkCSS.Name = "chkCSS"
        Me.chkCSS.Size = New System.Drawing.Size(61, 22)
        Me.chkCSS.TabIndex = 4
        Me.chkCSS.Text = "CSS"
        Me.chkCSS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCSS.UseVisualStyleBackColor = True
        '
        'chkTags
        '
        Me.chkTags.AutoSize = True
        Me.chkTags.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTags.Location = New System.Drawing.Point(44, 256)
        Me.chkTags.Name = "chkTags"
        Me.chkTags.Size = New System.Drawing.Size(109, 22)
        Me.chkTags.TabIndex = 11
        Me.chkTags.Text = "Export Tags"
        Me.chkTags.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTags.UseVisualStyleBackColor = True
        '
        'chkChapters
        '
        Me.chkChapters.AutoSize = True
        Me.chkChapters.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkChapters.Location = New System.Drawing.Point(62, 327)
        Me.chkChapters.Name = "chkChapters"
        Me.chkChapters.Size = New System.Drawing.Size(91, 22)
        Me.chkChapters.TabIndex = 12
        Me.chkChapters.Text = "Chapters"
        Me.chkChapters.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkChapters.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(77, 119)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(155, 18)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Ebook Configuration:"
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(127, 563)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(468, 30)
        Me.lblStatus.TabIndex = 13
        Me.lblStatus.Text = "Label3"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TimerClearStatus
        '
        Me.TimerClearStatus.Interval = 3000
        '
        'frmExportSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(736, 669)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cmdEpubSettings)
        Me.Controls.Add(Me.cmbEpub)
        Me.Controls.Add(Me.chkCSS)
        Me.Controls.Add(Me.cmdEditEpub)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdDeleteEpub)
        Me.Controls.Add(Me.PanelCSS)
        Me.Controls.Add(Me.chkChapters)
        Me.Controls.Add(Me.cmbLatex)
        Me.Controls.Add(Me.cmdEditLatexHeader)
        Me.Controls.Add(Me.panelChapters)
        Me.Controls.Add(Me.chkTags)
        Me.Controls.Add(Me.PanelExportTags)
        Me.Controls.Add(Me.cmdAutoAddPresets)
        Me.Controls.Add(Me.cmdExportMarkup)
        Me.Controls.Add(Me.cmdExportDocX)
        Me.Controls.Add(Me.cmdExportRTF)
        Me.Controls.Add(Me.cmdExportText)
        Me.Controls.Add(Me.cmdExportToHtml)
        Me.Controls.Add(Me.cmdExportToLatex)
        Me.Controls.Add(Me.cmdExportToEpub)
        Me.Controls.Add(Me.cmdDeletePreset)
        Me.Controls.Add(Me.cmdSavePreset)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbPreset)
        Me.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "frmExportSetup"
        Me.Text = "Export Setup"
        Me.panelChapters.ResumeLayout(False)
        Me.PanelExportTags.ResumeLayout(False)
        Me.PanelCSS.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbLatex As ComboBox
    Friend WithEvents cmbEpub As ComboBox
    Friend WithEvents cmdEditLatexHeader As Button
    Friend WithEvents cmdExportToEpub As Button
    Friend WithEvents cmdExportToLatex As Button
    Friend WithEvents cmbPreset As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cmdSavePreset As Button
    Friend WithEvents cmbChapterSet As ComboBox
    Friend WithEvents cmdEditChapters As Button
    Friend WithEvents cmdExportToHtml As Button
    Friend WithEvents cmbTags As ComboBox
    Friend WithEvents cmdEditTags As Button
    Friend WithEvents panelChapters As Panel
    Friend WithEvents PanelExportTags As Panel
    Friend WithEvents cmdEditEpub As Button
    Friend WithEvents cmdDeletePreset As Button
    Friend WithEvents cmdDeleteEpub As Button
    Friend WithEvents cmdExportText As Button
    Friend WithEvents cmdExportRTF As Button
    Friend WithEvents cmdExportDocX As Button
    Friend WithEvents cmdExportMarkup As Button
    Friend WithEvents cmdAutoAddPresets As Button
    Friend WithEvents cmbCSS As ComboBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents cmdEditCSS As Button
    Friend WithEvents PanelCSS As Panel
    Friend WithEvents cmdEpubSettings As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents chkCSS As CheckBox
    Friend WithEvents chkTags As CheckBox
    Friend WithEvents chkChapters As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents lblStatus As Label
    Friend WithEvents TimerClearStatus As Timer
End Class
