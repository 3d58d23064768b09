Namespace CustomControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SJList
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        components = New ComponentModel.Container()
        PicDisplay = New PictureBox()
        PanelMain = New Panel()
        TimerAutoScroll = New Timer(components)
        ScrollV = New SJScrollbar()
        ScrollH = New SJScrollbar()
        CType(PicDisplay, ComponentModel.ISupportInitialize).BeginInit()
        PanelMain.SuspendLayout()
        SuspendLayout()
        ' 
        ' PicDisplay
        ' 
        PicDisplay.AccessibleRole = AccessibleRole.List
        PicDisplay.BackColor = SystemColors.Window
        PicDisplay.BackgroundImageLayout = ImageLayout.None
        PicDisplay.Cursor = Cursors.Default
        PicDisplay.Location = New Point(25, 19)
        PicDisplay.Margin = New Padding(0)
        PicDisplay.Name = "PicDisplay"
        PicDisplay.Size = New Size(300, 165)
        PicDisplay.TabIndex = 4
        PicDisplay.TabStop = False
        ' 
        ' PanelMain
        ' 
        PanelMain.Controls.Add(PicDisplay)
        PanelMain.Controls.Add(ScrollV)
        PanelMain.Controls.Add(ScrollH)
        PanelMain.Dock = DockStyle.Fill
        PanelMain.Location = New Point(0, 0)
        PanelMain.Margin = New Padding(0)
        PanelMain.Name = "PanelMain"
        PanelMain.Padding = New Padding(3)
        PanelMain.Size = New Size(388, 245)
        PanelMain.TabIndex = 0
        PanelMain.TabStop = True
        ' 
        ' TimerAutoScroll
        ' 
        TimerAutoScroll.Interval = 300
        ' 
        ' ScrollV
        ' 
        ScrollV.AutoSizeMode = AutoSizeMode.GrowAndShrink
        ScrollV.ChannelColor = SystemColors.ControlLight
        ScrollV.ForeColor = SystemColors.ButtonHighlight
        ScrollV.ImeMode = ImeMode.Off
        ScrollV.Location = New Point(351, 50)
        ScrollV.Margin = New Padding(0)
        ScrollV.Minimum = 0
        ScrollV.MinimumSize = New Size(15, 92)
        ScrollV.Name = "ScrollV"
        ScrollV.ScrollbarHeight = 0
        ScrollV.ScrollbarWidth = 0
        ScrollV.Size = New Size(19, 145)
        ScrollV.TabIndex = 0
        ScrollV.TabStop = False
        ScrollV.ThumbColor = SystemColors.ControlDark
        ScrollV.Value = 0
        ' 
        ' ScrollH
        ' 
        ScrollH.AutoSizeMode = AutoSizeMode.GrowAndShrink
        ScrollH.ChannelColor = SystemColors.ControlLight
        ScrollH.ImeMode = ImeMode.Off
        ScrollH.Location = New Point(16, 207)
        ScrollH.Margin = New Padding(0)
        ScrollH.Minimum = 0
        ScrollH.MinimumSize = New Size(92, 15)
        ScrollH.Name = "ScrollH"
        ScrollH.Orientation = Windows.Forms.Orientation.Horizontal
        ScrollH.ScrollbarHeight = 0
        ScrollH.ScrollbarWidth = 0
        ScrollH.Size = New Size(165, 21)
        ScrollH.TabIndex = 0
        ScrollH.TabStop = False
        ScrollH.ThumbColor = SystemColors.ControlDark
        ScrollH.Value = 0
        ' 
        ' SJList
        ' 
        AllowDrop = True
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(PanelMain)
        DoubleBuffered = True
        Name = "SJList"
        Size = New Size(388, 245)
        CType(PicDisplay, ComponentModel.ISupportInitialize).EndInit()
        PanelMain.ResumeLayout(False)
        ResumeLayout(False)
    End Sub
    Friend WithEvents PicDisplay As PictureBox
    Friend WithEvents ScrollV As SJScrollbar
    Friend WithEvents PanelMain As Panel
    Friend WithEvents TimerAutoScroll As Timer
    Friend WithEvents ScrollH As SJScrollbar
End Class
End Namespace
