<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditExporterTags
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        GroupBox1 = New GroupBox()
        txtTag = New TextBox()
        ListAllTags = New ListBox()
        cmdDeleteSelected = New Button()
        cmdAddUpdate = New Button()
        GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        GroupBox1.Controls.Add(txtTag)
        GroupBox1.Controls.Add(ListAllTags)
        GroupBox1.Controls.Add(cmdDeleteSelected)
        GroupBox1.Controls.Add(cmdAddUpdate)
        GroupBox1.Location = New Point(13, 32)
        GroupBox1.Margin = New Padding(4)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Padding = New Padding(4)
        GroupBox1.Size = New Size(381, 385)
        GroupBox1.TabIndex = 14
        GroupBox1.TabStop = False
        GroupBox1.Text = "Exporter Tags"
        ' 
        ' txtTag
        ' 
        txtTag.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        txtTag.Location = New Point(213, 295)
        txtTag.Margin = New Padding(3, 4, 3, 4)
        txtTag.MaxLength = 12
        txtTag.Name = "txtTag"
        txtTag.Size = New Size(151, 29)
        txtTag.TabIndex = 10
        ' 
        ' ListAllTags
        ' 
        ListAllTags.AllowDrop = True
        ListAllTags.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        ListAllTags.FormattingEnabled = True
        ListAllTags.ItemHeight = 18
        ListAllTags.Location = New Point(9, 36)
        ListAllTags.Margin = New Padding(4)
        ListAllTags.Name = "ListAllTags"
        ListAllTags.SelectionMode = SelectionMode.MultiExtended
        ListAllTags.Size = New Size(175, 310)
        ListAllTags.TabIndex = 0
        ' 
        ' cmdDeleteSelected
        ' 
        cmdDeleteSelected.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdDeleteSelected.Location = New Point(213, 47)
        cmdDeleteSelected.Margin = New Padding(4)
        cmdDeleteSelected.Name = "cmdDeleteSelected"
        cmdDeleteSelected.Size = New Size(153, 33)
        cmdDeleteSelected.TabIndex = 1
        cmdDeleteSelected.Text = "Delete Selected"
        cmdDeleteSelected.UseVisualStyleBackColor = True
        ' 
        ' cmdAddUpdate
        ' 
        cmdAddUpdate.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdAddUpdate.Location = New Point(227, 332)
        cmdAddUpdate.Margin = New Padding(4)
        cmdAddUpdate.Name = "cmdAddUpdate"
        cmdAddUpdate.Size = New Size(112, 33)
        cmdAddUpdate.TabIndex = 1
        cmdAddUpdate.Text = "Add"
        cmdAddUpdate.UseVisualStyleBackColor = True
        ' 
        ' frmEditExporterTags
        ' 
        AutoScaleDimensions = New SizeF(9F, 18F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(413, 457)
        Controls.Add(GroupBox1)
        Font = New Font("Segoe UI", 12F)
        Margin = New Padding(4)
        Name = "frmEditExporterTags"
        Text = "Edit Exporter Tags"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtTag As TextBox
    Friend WithEvents ListAllTags As ListBox
    Friend WithEvents cmdDeleteSelected As Button
    Friend WithEvents cmdAddUpdate As Button

End Class
