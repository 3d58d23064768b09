<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucColour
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
        cmdPicker = New Button()
        picSample2 = New PictureBox()
        PicSample = New PictureBox()
        cmdDefaults = New Button()
        HSRed = New HScrollBar()
        HSGreen = New HScrollBar()
        HSAlpha = New HScrollBar()
        HSBlue = New HScrollBar()
        lblAlpha = New Label()
        _Label1_3 = New Label()
        _Label1_4 = New Label()
        _Label1_5 = New Label()
        ToolTip1 = New ToolTip(components)
        CType(picSample2, ComponentModel.ISupportInitialize).BeginInit()
        CType(PicSample, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' cmdPicker
        ' 
        cmdPicker.BackColor = SystemColors.Control
        cmdPicker.Cursor = Cursors.Default
        cmdPicker.FlatStyle = FlatStyle.System
        cmdPicker.ForeColor = SystemColors.ControlText
        cmdPicker.Location = New Point(255, 71)
        cmdPicker.Name = "cmdPicker"
        cmdPicker.RightToLeft = RightToLeft.No
        cmdPicker.Size = New Size(64, 29)
        cmdPicker.TabIndex = 21
        cmdPicker.Text = "Picker"
        cmdPicker.UseVisualStyleBackColor = True
        ' 
        ' picSample2
        ' 
        picSample2.BackColor = Color.Black
        picSample2.BorderStyle = BorderStyle.Fixed3D
        picSample2.Cursor = Cursors.Default
        picSample2.ForeColor = SystemColors.ControlText
        picSample2.Location = New Point(177, 41)
        picSample2.Name = "picSample2"
        picSample2.RightToLeft = RightToLeft.No
        picSample2.Size = New Size(142, 24)
        picSample2.TabIndex = 11
        picSample2.TabStop = False
        ' 
        ' PicSample
        ' 
        PicSample.BackColor = Color.White
        PicSample.BorderStyle = BorderStyle.Fixed3D
        PicSample.Cursor = Cursors.Default
        PicSample.ForeColor = SystemColors.ControlText
        PicSample.Location = New Point(177, 13)
        PicSample.Name = "PicSample"
        PicSample.RightToLeft = RightToLeft.No
        PicSample.Size = New Size(142, 22)
        PicSample.TabIndex = 7
        PicSample.TabStop = False
        ' 
        ' cmdDefaults
        ' 
        cmdDefaults.BackColor = SystemColors.Control
        cmdDefaults.Cursor = Cursors.Default
        cmdDefaults.FlatStyle = FlatStyle.System
        cmdDefaults.ForeColor = SystemColors.ControlText
        cmdDefaults.Location = New Point(177, 71)
        cmdDefaults.Name = "cmdDefaults"
        cmdDefaults.RightToLeft = RightToLeft.No
        cmdDefaults.Size = New Size(72, 29)
        cmdDefaults.TabIndex = 0
        cmdDefaults.Text = "Default"
        cmdDefaults.UseVisualStyleBackColor = True
        ' 
        ' HSRed
        ' 
        HSRed.Cursor = Cursors.Default
        HSRed.LargeChange = 1
        HSRed.Location = New Point(25, 4)
        HSRed.Maximum = 32767
        HSRed.Name = "HSRed"
        HSRed.RightToLeft = RightToLeft.No
        HSRed.Size = New Size(137, 22)
        HSRed.TabIndex = 6
        ToolTip1.SetToolTip(HSRed, "Red")
        ' 
        ' HSGreen
        ' 
        HSGreen.Cursor = Cursors.Default
        HSGreen.LargeChange = 1
        HSGreen.Location = New Point(25, 29)
        HSGreen.Maximum = 32767
        HSGreen.Name = "HSGreen"
        HSGreen.RightToLeft = RightToLeft.No
        HSGreen.Size = New Size(137, 22)
        HSGreen.TabIndex = 5
        ToolTip1.SetToolTip(HSGreen, "Green")
        ' 
        ' HSAlpha
        ' 
        HSAlpha.Cursor = Cursors.Default
        HSAlpha.LargeChange = 1
        HSAlpha.Location = New Point(25, 78)
        HSAlpha.Maximum = 32767
        HSAlpha.Name = "HSAlpha"
        HSAlpha.RightToLeft = RightToLeft.No
        HSAlpha.Size = New Size(137, 22)
        HSAlpha.TabIndex = 4
        ToolTip1.SetToolTip(HSAlpha, "Transparency")
        ' 
        ' HSBlue
        ' 
        HSBlue.Cursor = Cursors.Default
        HSBlue.LargeChange = 1
        HSBlue.Location = New Point(25, 54)
        HSBlue.Maximum = 32767
        HSBlue.Name = "HSBlue"
        HSBlue.RightToLeft = RightToLeft.No
        HSBlue.Size = New Size(137, 22)
        HSBlue.TabIndex = 4
        ToolTip1.SetToolTip(HSBlue, "Blue")
        ' 
        ' lblAlpha
        ' 
        lblAlpha.BackColor = SystemColors.Control
        lblAlpha.Cursor = Cursors.Default
        lblAlpha.ForeColor = SystemColors.ControlText
        lblAlpha.Location = New Point(5, 78)
        lblAlpha.Name = "lblAlpha"
        lblAlpha.RightToLeft = RightToLeft.No
        lblAlpha.Size = New Size(17, 22)
        lblAlpha.TabIndex = 9
        lblAlpha.Text = "A"
        lblAlpha.TextAlign = ContentAlignment.TopRight
        ' 
        ' _Label1_3
        ' 
        _Label1_3.BackColor = SystemColors.Control
        _Label1_3.Cursor = Cursors.Default
        _Label1_3.ForeColor = SystemColors.ControlText
        _Label1_3.Location = New Point(5, 29)
        _Label1_3.Name = "_Label1_3"
        _Label1_3.RightToLeft = RightToLeft.No
        _Label1_3.Size = New Size(17, 22)
        _Label1_3.TabIndex = 10
        _Label1_3.Text = "G"
        _Label1_3.TextAlign = ContentAlignment.TopCenter
        ' 
        ' _Label1_4
        ' 
        _Label1_4.BackColor = SystemColors.Control
        _Label1_4.Cursor = Cursors.Default
        _Label1_4.ForeColor = SystemColors.ControlText
        _Label1_4.Location = New Point(5, 54)
        _Label1_4.Name = "_Label1_4"
        _Label1_4.RightToLeft = RightToLeft.No
        _Label1_4.Size = New Size(17, 22)
        _Label1_4.TabIndex = 9
        _Label1_4.Text = "B"
        _Label1_4.TextAlign = ContentAlignment.TopCenter
        ' 
        ' _Label1_5
        ' 
        _Label1_5.BackColor = SystemColors.Control
        _Label1_5.Cursor = Cursors.Default
        _Label1_5.ForeColor = SystemColors.ControlText
        _Label1_5.Location = New Point(5, 4)
        _Label1_5.Name = "_Label1_5"
        _Label1_5.RightToLeft = RightToLeft.No
        _Label1_5.Size = New Size(17, 22)
        _Label1_5.TabIndex = 8
        _Label1_5.Text = "R"
        _Label1_5.TextAlign = ContentAlignment.TopCenter
        ' 
        ' ucColour
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(cmdPicker)
        Controls.Add(picSample2)
        Controls.Add(_Label1_5)
        Controls.Add(PicSample)
        Controls.Add(_Label1_4)
        Controls.Add(cmdDefaults)
        Controls.Add(_Label1_3)
        Controls.Add(HSRed)
        Controls.Add(lblAlpha)
        Controls.Add(HSGreen)
        Controls.Add(HSBlue)
        Controls.Add(HSAlpha)
        Font = New Font("Segoe UI", 10F)
        Name = "ucColour"
        Size = New Size(328, 106)
        CType(picSample2, ComponentModel.ISupportInitialize).EndInit()
        CType(PicSample, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Public WithEvents cmdPicker As Button
    Public WithEvents picSample2 As PictureBox
    Public WithEvents PicSample As PictureBox
    Public WithEvents cmdDefaults As Button
    Public WithEvents HSRed As HScrollBar
    Public WithEvents HSGreen As HScrollBar
    Public WithEvents HSAlpha As HScrollBar
    Public WithEvents HSBlue As HScrollBar
    Public WithEvents lblAlpha As Label
    Public WithEvents _Label1_3 As Label
    Public WithEvents _Label1_4 As Label
    Public WithEvents _Label1_5 As Label
    Friend WithEvents ToolTip1 As ToolTip
End Class
