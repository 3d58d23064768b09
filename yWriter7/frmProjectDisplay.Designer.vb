<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjectDisplay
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjectDisplay))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SjList1 = New LibLorbetoControls.CustomControls.SJList()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.SjList1)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(4)
        Me.Panel1.Size = New System.Drawing.Size(1090, 552)
        Me.Panel1.TabIndex = 0
        '
        'SjList1
        '
        Me.SjList1.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.SjList1.AllowDrop = True
        Me.SjList1.AllowFormMoving = False
        Me.SjList1.AllowMultiSelect = True
        Me.SjList1.AllowSelectableRows = True
        Me.SjList1.AllowUserSorting = False
        Me.SjList1.AutoColumnWidths = True
        Me.SjList1.AutoScroll = True
        Me.SjList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SjList1.FocusFrameColor = System.Drawing.SystemColors.GrayText
        Me.SjList1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.SjList1.FullRowSelect = True
        Me.SjList1.HighlightBG = System.Drawing.SystemColors.Highlight
        Me.SjList1.HighlightFG = System.Drawing.SystemColors.HighlightText
        Me.SjList1.ListHeaderBG = System.Drawing.SystemColors.Control
        Me.SjList1.ListHeaderFG = System.Drawing.SystemColors.ControlText
        Me.SjList1.Location = New System.Drawing.Point(4, 4)
        Me.SjList1.Margin = New System.Windows.Forms.Padding(5)
        Me.SjList1.Name = "SjList1"
        Me.SjList1.Padding = New System.Windows.Forms.Padding(4)
        Me.SjList1.RowPadding = 0
        Me.SjList1.Size = New System.Drawing.Size(1082, 544)
        Me.SjList1.TabIndex = 0
        Me.SjList1.UnfocusedRowBG = System.Drawing.SystemColors.InactiveCaption
        Me.SjList1.UnfocusedRowFG = System.Drawing.SystemColors.InactiveCaptionText
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "form_Note_Sml_16.png")
        Me.ImageList1.Images.SetKeyName(1, "form_Scene_Sml_16.png")
        Me.ImageList1.Images.SetKeyName(2, "form_Todo_Sml_16.png")
        Me.ImageList1.Images.SetKeyName(3, "icoChapter")
        Me.ImageList1.Images.SetKeyName(4, "ico_Chapter_Unused_Sml_16.png")
        Me.ImageList1.Images.SetKeyName(5, "ico_Note_Sml_16.png")
        Me.ImageList1.Images.SetKeyName(6, "ico_ToDo_Sml_16.png")
        Me.ImageList1.Images.SetKeyName(7, "ico_Unused_Sml_16.png")
        Me.ImageList1.Images.SetKeyName(8, "New_Ico_Chapter_Unused_Sml.png")
        Me.ImageList1.Images.SetKeyName(9, "IcoScene")
        Me.ImageList1.Images.SetKeyName(10, "New_Ico_Scene_Unused_Sml.png")
        Me.ImageList1.Images.SetKeyName(11, "yw_Note_16_ico.png")
        Me.ImageList1.Images.SetKeyName(12, "yw_Scene_16.png")
        Me.ImageList1.Images.SetKeyName(13, "ywChapterOther_16.png")
        '
        'frmProjectDisplay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1114, 585)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmProjectDisplay"
        Me.Text = "Project Display"
        AddHandler Me.Load, AddressOf Me.frmProjectDisplay_Load_1
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents SjList1 As LibLorbetoControls.CustomControls.SJList
    Friend WithEvents ImageList1 As ImageList
End Class
