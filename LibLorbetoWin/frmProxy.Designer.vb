<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmProxy
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProxy))
        Label1 = New Label()
        txtServer = New TextBox()
        Label2 = New Label()
        txtPort = New TextBox()
        Label3 = New Label()
        txtUsername = New TextBox()
        Label4 = New Label()
        txtPassword = New TextBox()
        Label5 = New Label()
        txtPasswordConfirm = New TextBox()
        optNoProxy = New RadioButton()
        optSysProxy = New RadioButton()
        optManualProxy = New RadioButton()
        cmdOK = New Button()
        cmdCancel = New Button()
        GroupBox1 = New GroupBox()
        Label6 = New Label()
        GroupBox1.SuspendLayout()
        SuspendLayout()
        ' 
        ' Label1
        ' 
        Label1.Location = New Point(36, 26)
        Label1.Margin = New Padding(4, 0, 4, 0)
        Label1.Name = "Label1"
        Label1.Size = New Size(150, 37)
        Label1.TabIndex = 0
        Label1.Text = "Server:"
        Label1.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtServer
        ' 
        txtServer.Location = New Point(212, 29)
        txtServer.Margin = New Padding(4, 5, 4, 5)
        txtServer.Name = "txtServer"
        txtServer.Size = New Size(199, 29)
        txtServer.TabIndex = 1
        ' 
        ' Label2
        ' 
        Label2.Location = New Point(36, 68)
        Label2.Margin = New Padding(4, 0, 4, 0)
        Label2.Name = "Label2"
        Label2.Size = New Size(150, 37)
        Label2.TabIndex = 0
        Label2.Text = "Port:"
        Label2.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtPort
        ' 
        txtPort.Location = New Point(212, 71)
        txtPort.Margin = New Padding(4, 5, 4, 5)
        txtPort.Name = "txtPort"
        txtPort.Size = New Size(199, 29)
        txtPort.TabIndex = 1
        ' 
        ' Label3
        ' 
        Label3.Location = New Point(36, 150)
        Label3.Margin = New Padding(4, 0, 4, 0)
        Label3.Name = "Label3"
        Label3.Size = New Size(150, 37)
        Label3.TabIndex = 0
        Label3.Text = "Username:"
        Label3.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtUsername
        ' 
        txtUsername.Enabled = False
        txtUsername.Location = New Point(212, 153)
        txtUsername.Margin = New Padding(4, 5, 4, 5)
        txtUsername.Name = "txtUsername"
        txtUsername.Size = New Size(199, 29)
        txtUsername.TabIndex = 1
        ' 
        ' Label4
        ' 
        Label4.Location = New Point(36, 192)
        Label4.Margin = New Padding(4, 0, 4, 0)
        Label4.Name = "Label4"
        Label4.Size = New Size(150, 37)
        Label4.TabIndex = 0
        Label4.Text = "Password:"
        Label4.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtPassword
        ' 
        txtPassword.Enabled = False
        txtPassword.Location = New Point(212, 195)
        txtPassword.Margin = New Padding(4, 5, 4, 5)
        txtPassword.Name = "txtPassword"
        txtPassword.PasswordChar = "*"c
        txtPassword.Size = New Size(199, 29)
        txtPassword.TabIndex = 1
        ' 
        ' Label5
        ' 
        Label5.Location = New Point(36, 234)
        Label5.Margin = New Padding(4, 0, 4, 0)
        Label5.Name = "Label5"
        Label5.Size = New Size(150, 37)
        Label5.TabIndex = 0
        Label5.Text = "Enter again:"
        Label5.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtPasswordConfirm
        ' 
        txtPasswordConfirm.Enabled = False
        txtPasswordConfirm.Location = New Point(212, 237)
        txtPasswordConfirm.Margin = New Padding(4, 5, 4, 5)
        txtPasswordConfirm.Name = "txtPasswordConfirm"
        txtPasswordConfirm.PasswordChar = "*"c
        txtPasswordConfirm.Size = New Size(199, 29)
        txtPasswordConfirm.TabIndex = 1
        ' 
        ' optNoProxy
        ' 
        optNoProxy.AutoSize = True
        optNoProxy.Checked = True
        optNoProxy.Location = New Point(30, 346)
        optNoProxy.Margin = New Padding(4, 5, 4, 5)
        optNoProxy.Name = "optNoProxy"
        optNoProxy.Size = New Size(92, 25)
        optNoProxy.TabIndex = 2
        optNoProxy.TabStop = True
        optNoProxy.Text = "No Proxy"
        optNoProxy.UseVisualStyleBackColor = True
        ' 
        ' optSysProxy
        ' 
        optSysProxy.Location = New Point(174, 313)
        optSysProxy.Margin = New Padding(4, 5, 4, 5)
        optSysProxy.Name = "optSysProxy"
        optSysProxy.Size = New Size(123, 90)
        optSysProxy.TabIndex = 3
        optSysProxy.Text = "Use system settings"
        optSysProxy.UseVisualStyleBackColor = True
        ' 
        ' optManualProxy
        ' 
        optManualProxy.Location = New Point(324, 330)
        optManualProxy.Margin = New Padding(4, 5, 4, 5)
        optManualProxy.Name = "optManualProxy"
        optManualProxy.Size = New Size(112, 58)
        optManualProxy.TabIndex = 4
        optManualProxy.Text = "Manual Settings"
        optManualProxy.UseVisualStyleBackColor = True
        ' 
        ' cmdOK
        ' 
        cmdOK.Location = New Point(318, 426)
        cmdOK.Margin = New Padding(4, 5, 4, 5)
        cmdOK.Name = "cmdOK"
        cmdOK.Size = New Size(112, 53)
        cmdOK.TabIndex = 5
        cmdOK.Text = "OK"
        cmdOK.UseVisualStyleBackColor = True
        ' 
        ' cmdCancel
        ' 
        cmdCancel.Location = New Point(44, 426)
        cmdCancel.Margin = New Padding(4, 5, 4, 5)
        cmdCancel.Name = "cmdCancel"
        cmdCancel.Size = New Size(112, 53)
        cmdCancel.TabIndex = 5
        cmdCancel.Text = "Cancel"
        cmdCancel.UseVisualStyleBackColor = True
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(txtServer)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(Label6)
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Controls.Add(txtPort)
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(txtUsername)
        GroupBox1.Controls.Add(txtPasswordConfirm)
        GroupBox1.Controls.Add(Label4)
        GroupBox1.Controls.Add(Label5)
        GroupBox1.Controls.Add(txtPassword)
        GroupBox1.Location = New Point(18, 16)
        GroupBox1.Margin = New Padding(4, 5, 4, 5)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Padding = New Padding(4, 5, 4, 5)
        GroupBox1.Size = New Size(441, 288)
        GroupBox1.TabIndex = 6
        GroupBox1.TabStop = False
        GroupBox1.Text = "Manual Settings"
        GroupBox1.Visible = False
        ' 
        ' Label6
        ' 
        Label6.Location = New Point(9, 108)
        Label6.Margin = New Padding(4, 0, 4, 0)
        Label6.Name = "Label6"
        Label6.Size = New Size(423, 36)
        Label6.TabIndex = 0
        Label6.Text = "Authenticated proxies are not implemented yet"
        Label6.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' frmProxy
        ' 
        AutoScaleDimensions = New SizeF(9F, 21F)
        AutoScaleMode = AutoScaleMode.Inherit
        ClientSize = New Size(477, 502)
        Controls.Add(GroupBox1)
        Controls.Add(cmdCancel)
        Controls.Add(cmdOK)
        Controls.Add(optManualProxy)
        Controls.Add(optSysProxy)
        Controls.Add(optNoProxy)
        DoubleBuffered = True
        Font = New Font("Segoe UI", 10F)
        FormBorderStyle = FormBorderStyle.FixedSingle
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Name = "frmProxy"
        Text = "Proxy Setup"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtServer As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtPort As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtUsername As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtPassword As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtPasswordConfirm As TextBox
    Friend WithEvents optNoProxy As RadioButton
    Friend WithEvents optSysProxy As RadioButton
    Friend WithEvents optManualProxy As RadioButton
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label6 As Label
End Class
