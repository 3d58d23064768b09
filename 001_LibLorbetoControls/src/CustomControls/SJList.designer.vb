Namespace CustomControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SJList
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SJList))
        Me.PicDisplay = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ScrollV = New LibLorbetoControls.CustomControls.SJScrollbarV()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.tlpBottom = New System.Windows.Forms.TableLayoutPanel()
        Me.ScrollH = New LibLorbetoControls.CustomControls.SJScrollbarH()
        CType(Me.PicDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.PanelMain.SuspendLayout()
        Me.tlpBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'PicDisplay
        '
        Me.PicDisplay.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.PicDisplay.BackColor = System.Drawing.SystemColors.Window
        Me.PicDisplay.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PicDisplay.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PicDisplay.Location = New System.Drawing.Point(0, 0)
        Me.PicDisplay.Name = "PicDisplay"
        Me.PicDisplay.Size = New System.Drawing.Size(466, 162)
        Me.PicDisplay.TabIndex = 4
        Me.PicDisplay.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ScrollV)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(466, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(15, 162)
        Me.Panel1.TabIndex = 7
        '
        'ScrollV
        '
        Me.ScrollV.ChannelColor = System.Drawing.SystemColors.ControlLight
        Me.ScrollV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScrollV.DownArrowImage = CType(resources.GetObject("ScrollV.DownArrowImage"), System.Drawing.Image)
        Me.ScrollV.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ScrollV.LargeChange = 10
        Me.ScrollV.Location = New System.Drawing.Point(0, 0)
        Me.ScrollV.Margin = New System.Windows.Forms.Padding(0)
        Me.ScrollV.Maximum = 100
        Me.ScrollV.MaximumSize = New System.Drawing.Size(15, 0)
        Me.ScrollV.Minimum = 0
        Me.ScrollV.MinimumSize = New System.Drawing.Size(12, 92)
        Me.ScrollV.Name = "ScrollV"
        Me.ScrollV.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.ScrollV.Size = New System.Drawing.Size(15, 162)
        Me.ScrollV.SmallChange = 1
        Me.ScrollV.TabIndex = 0
        Me.ScrollV.TabStop = False
        Me.ScrollV.ThumbBottomImage = CType(resources.GetObject("ScrollV.ThumbBottomImage"), System.Drawing.Image)
        Me.ScrollV.ThumbBottomSpanImage = CType(resources.GetObject("ScrollV.ThumbBottomSpanImage"), System.Drawing.Image)
        Me.ScrollV.ThumbMiddleImage = CType(resources.GetObject("ScrollV.ThumbMiddleImage"), System.Drawing.Image)
        Me.ScrollV.ThumbTopImage = CType(resources.GetObject("ScrollV.ThumbTopImage"), System.Drawing.Image)
        Me.ScrollV.ThumbTopSpanImage = CType(resources.GetObject("ScrollV.ThumbTopSpanImage"), System.Drawing.Image)
        Me.ScrollV.UpArrowImage = CType(resources.GetObject("ScrollV.UpArrowImage"), System.Drawing.Image)
        Me.ScrollV.Value = 0
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.PicDisplay)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(466, 162)
        Me.PanelMain.TabIndex = 0
        Me.PanelMain.TabStop = True
        '
        'tlpBottom
        '
        Me.tlpBottom.ColumnCount = 2
        Me.tlpBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tlpBottom.Controls.Add(Me.ScrollH, 0, 0)
        Me.tlpBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlpBottom.Location = New System.Drawing.Point(0, 162)
        Me.tlpBottom.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpBottom.MaximumSize = New System.Drawing.Size(0, 15)
        Me.tlpBottom.MinimumSize = New System.Drawing.Size(0, 15)
        Me.tlpBottom.Name = "tlpBottom"
        Me.tlpBottom.RowCount = 1
        Me.tlpBottom.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tlpBottom.Size = New System.Drawing.Size(481, 15)
        Me.tlpBottom.TabIndex = 8
        '
        'ScrollH
        '
        Me.ScrollH.ChannelColor = System.Drawing.SystemColors.ControlLight
        Me.ScrollH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScrollH.LargeChange = 10
        Me.ScrollH.LeftArrowImage = CType(resources.GetObject("ScrollH.LeftArrowImage"), System.Drawing.Image)
        Me.ScrollH.Location = New System.Drawing.Point(0, 0)
        Me.ScrollH.Margin = New System.Windows.Forms.Padding(0)
        Me.ScrollH.Maximum = 100
        Me.ScrollH.MaximumSize = New System.Drawing.Size(0, 15)
        Me.ScrollH.Minimum = 0
        Me.ScrollH.MinimumSize = New System.Drawing.Size(86, 12)
        Me.ScrollH.Name = "ScrollH"
        Me.ScrollH.RightArrowImage = CType(resources.GetObject("ScrollH.RightArrowImage"), System.Drawing.Image)
        Me.ScrollH.Size = New System.Drawing.Size(466, 15)
        Me.ScrollH.SmallChange = 1
        Me.ScrollH.TabIndex = 0
        Me.ScrollH.TabStop = False
        Me.ScrollH.ThumbLeftImage = CType(resources.GetObject("ScrollH.ThumbLeftImage"), System.Drawing.Image)
        Me.ScrollH.ThumbLeftSpanImage = CType(resources.GetObject("ScrollH.ThumbLeftSpanImage"), System.Drawing.Image)
        Me.ScrollH.ThumbMiddleImage = CType(resources.GetObject("ScrollH.ThumbMiddleImage"), System.Drawing.Image)
        Me.ScrollH.ThumbRightImage = CType(resources.GetObject("ScrollH.ThumbRightImage"), System.Drawing.Image)
        Me.ScrollH.ThumbRightSpanImage = CType(resources.GetObject("ScrollH.ThumbRightSpanImage"), System.Drawing.Image)
        Me.ScrollH.Value = 0
        Me.ScrollH.Visible = False
        '
        'SJList
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tlpBottom)
        Me.DoubleBuffered = True
        Me.Name = "SJList"
        Me.Size = New System.Drawing.Size(481, 177)
        CType(Me.PicDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.PanelMain.ResumeLayout(False)
        Me.tlpBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PicDisplay As PictureBox
    Friend WithEvents ScrollV As SJScrollbarV
    Friend WithEvents Panel1 As Panel
    Friend WithEvents PanelMain As Panel
    Friend WithEvents tlpBottom As TableLayoutPanel
    Friend WithEvents ScrollH As SJScrollbarH
End Class
End Namespace
