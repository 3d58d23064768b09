<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SJTabControl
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
        Me.PanelTabControl = New System.Windows.Forms.Panel()
        Me.PanelTab = New System.Windows.Forms.Panel()
        Me.PanelButtons = New System.Windows.Forms.Panel()
        Me.cmdTab = New System.Windows.Forms.Button()
        Me.PanelTabControl.SuspendLayout()
        Me.PanelButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelTabControl
        '
        Me.PanelTabControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelTabControl.Controls.Add(Me.PanelTab)
        Me.PanelTabControl.Controls.Add(Me.PanelButtons)
        Me.PanelTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTabControl.Location = New System.Drawing.Point(0, 0)
        Me.PanelTabControl.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelTabControl.Name = "PanelTabControl"
        Me.PanelTabControl.Size = New System.Drawing.Size(774, 542)
        Me.PanelTabControl.TabIndex = 0
        '
        'PanelTab
        '
        Me.PanelTab.BackColor = System.Drawing.SystemColors.Window
        Me.PanelTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTab.Location = New System.Drawing.Point(0, 38)
        Me.PanelTab.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelTab.Name = "PanelTab"
        Me.PanelTab.Size = New System.Drawing.Size(772, 502)
        Me.PanelTab.TabIndex = 1
        '
        'PanelButtons
        '
        Me.PanelButtons.BackColor = System.Drawing.SystemColors.Control
        Me.PanelButtons.Controls.Add(Me.cmdTab)
        Me.PanelButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelButtons.Location = New System.Drawing.Point(0, 0)
        Me.PanelButtons.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelButtons.Name = "PanelButtons"
        Me.PanelButtons.Size = New System.Drawing.Size(772, 38)
        Me.PanelButtons.TabIndex = 3
        '
        'cmdTab
        '
        Me.cmdTab.FlatAppearance.BorderColor = System.Drawing.SystemColors.ScrollBar
        Me.cmdTab.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTab.Location = New System.Drawing.Point(4, 4)
        Me.cmdTab.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdTab.Name = "cmdTab"
        Me.cmdTab.Size = New System.Drawing.Size(88, 30)
        Me.cmdTab.TabIndex = 2
        Me.cmdTab.Text = "Tab 1"
        Me.cmdTab.UseVisualStyleBackColor = True
        '
        'SJTabControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelTabControl)
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "SJTabControl"
        Me.Size = New System.Drawing.Size(774, 542)
        Me.PanelTabControl.ResumeLayout(False)
        Me.PanelButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelTabControl As System.Windows.Forms.Panel
    Friend WithEvents cmdTab As System.Windows.Forms.Button
    Friend WithEvents PanelTab As System.Windows.Forms.Panel
    Friend WithEvents PanelButtons As System.Windows.Forms.Panel

End Class
