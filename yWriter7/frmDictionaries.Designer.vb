<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDictionaries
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
        RichTextBox1 = New System.Windows.Forms.RichTextBox()
        ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        ListView1 = New System.Windows.Forms.ListView()
        SuspendLayout()
        ' 
        ' RichTextBox1
        ' 
        RichTextBox1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        RichTextBox1.Location = New System.Drawing.Point(799, 18)
        RichTextBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        RichTextBox1.Name = "RichTextBox1"
        RichTextBox1.Size = New System.Drawing.Size(202, 409)
        RichTextBox1.TabIndex = 1
        RichTextBox1.Text = ""
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = "Folder"
        ColumnHeader1.Width = 485
        ' 
        ' ColumnHeader2
        ' 
        ColumnHeader2.DisplayIndex = 0
        ColumnHeader2.Text = "File"
        ColumnHeader2.Width = 144
        ' 
        ' ListView1
        ' 
        ListView1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        ListView1.CheckBoxes = True
        ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {ColumnHeader2, ColumnHeader1})
        ListView1.FullRowSelect = True
        ListView1.HideSelection = False
        ListView1.Location = New System.Drawing.Point(16, 18)
        ListView1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        ListView1.MultiSelect = False
        ListView1.Name = "ListView1"
        ListView1.Size = New System.Drawing.Size(775, 409)
        ListView1.TabIndex = 0
        ListView1.UseCompatibleStateImageBehavior = False
        ListView1.View = System.Windows.Forms.View.Details
        ' 
        ' frmDictionaries
        ' 
        AutoScaleDimensions = New System.Drawing.SizeF(8F, 20F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ClientSize = New System.Drawing.Size(1014, 441)
        Controls.Add(RichTextBox1)
        Controls.Add(ListView1)
        DoubleBuffered = True
        Font = New System.Drawing.Font("Segoe UI", 11.25F)
        Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Name = "frmDictionaries"
        Text = "Dictionary Selection"
        ResumeLayout(False)
    End Sub

    Friend WithEvents RichTextBox1 As RichTextBox
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
End Class
