<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditGlobalRecords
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
        Me.cmbRecordA = New System.Windows.Forms.ComboBox()
        Me.cmbRecordB = New System.Windows.Forms.ComboBox()
        Me.rtbDescA = New System.Windows.Forms.RichTextBox()
        Me.rtbBioA = New System.Windows.Forms.RichTextBox()
        Me.rtbNotesA = New System.Windows.Forms.RichTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRecTypeA = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblNameA = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblFullNameA = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblAKAA = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblRecTypeB = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblNameB = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblFullNameB = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblAKAB = New System.Windows.Forms.Label()
        Me.rtbDescB = New System.Windows.Forms.RichTextBox()
        Me.rtbBioB = New System.Windows.Forms.RichTextBox()
        Me.rtbNotesB = New System.Windows.Forms.RichTextBox()
        Me.cmbViewWhat = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmdUnlink = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmdSaveFields = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblProjectA = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblProjectB = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdMakeBChildOfA = New System.Windows.Forms.Button()
        Me.cmdMakeAChildOfB = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblParentA = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblParentB = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbRecordA
        '
        Me.cmbRecordA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRecordA.FormattingEnabled = True
        Me.cmbRecordA.Location = New System.Drawing.Point(240, 43)
        Me.cmbRecordA.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbRecordA.Name = "cmbRecordA"
        Me.cmbRecordA.Size = New System.Drawing.Size(220, 26)
        Me.cmbRecordA.Sorted = True
        Me.cmbRecordA.TabIndex = 0
        '
        'cmbRecordB
        '
        Me.cmbRecordB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRecordB.FormattingEnabled = True
        Me.cmbRecordB.Location = New System.Drawing.Point(938, 42)
        Me.cmbRecordB.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbRecordB.Name = "cmbRecordB"
        Me.cmbRecordB.Size = New System.Drawing.Size(241, 26)
        Me.cmbRecordB.Sorted = True
        Me.cmbRecordB.TabIndex = 0
        '
        'rtbDescA
        '
        Me.rtbDescA.Location = New System.Drawing.Point(18, 28)
        Me.rtbDescA.Name = "rtbDescA"
        Me.rtbDescA.Size = New System.Drawing.Size(412, 115)
        Me.rtbDescA.TabIndex = 1
        Me.rtbDescA.Text = ""
        '
        'rtbBioA
        '
        Me.rtbBioA.Location = New System.Drawing.Point(18, 28)
        Me.rtbBioA.Name = "rtbBioA"
        Me.rtbBioA.Size = New System.Drawing.Size(412, 111)
        Me.rtbBioA.TabIndex = 1
        Me.rtbBioA.Text = ""
        '
        'rtbNotesA
        '
        Me.rtbNotesA.Location = New System.Drawing.Point(18, 24)
        Me.rtbNotesA.Name = "rtbNotesA"
        Me.rtbNotesA.Size = New System.Drawing.Size(412, 117)
        Me.rtbNotesA.TabIndex = 1
        Me.rtbNotesA.Text = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(34, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 21)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Record A"
        '
        'lblRecTypeA
        '
        Me.lblRecTypeA.Location = New System.Drawing.Point(179, 84)
        Me.lblRecTypeA.Name = "lblRecTypeA"
        Me.lblRecTypeA.Size = New System.Drawing.Size(138, 18)
        Me.lblRecTypeA.TabIndex = 2
        Me.lblRecTypeA.Text = "--"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(73, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 18)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Name:"
        '
        'lblNameA
        '
        Me.lblNameA.Location = New System.Drawing.Point(179, 111)
        Me.lblNameA.Name = "lblNameA"
        Me.lblNameA.Size = New System.Drawing.Size(162, 18)
        Me.lblNameA.TabIndex = 2
        Me.lblNameA.Text = "--"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(73, 141)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 18)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Full Name:"
        '
        'lblFullNameA
        '
        Me.lblFullNameA.Location = New System.Drawing.Point(179, 141)
        Me.lblFullNameA.Name = "lblFullNameA"
        Me.lblFullNameA.Size = New System.Drawing.Size(162, 18)
        Me.lblFullNameA.TabIndex = 2
        Me.lblFullNameA.Text = "--"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(73, 171)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 18)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "AKA:"
        '
        'lblAKAA
        '
        Me.lblAKAA.Location = New System.Drawing.Point(179, 171)
        Me.lblAKAA.Name = "lblAKAA"
        Me.lblAKAA.Size = New System.Drawing.Size(354, 18)
        Me.lblAKAA.TabIndex = 2
        Me.lblAKAA.Text = "--"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(771, 84)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 18)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Record Type:"
        '
        'lblRecTypeB
        '
        Me.lblRecTypeB.Location = New System.Drawing.Point(877, 84)
        Me.lblRecTypeB.Name = "lblRecTypeB"
        Me.lblRecTypeB.Size = New System.Drawing.Size(106, 18)
        Me.lblRecTypeB.TabIndex = 2
        Me.lblRecTypeB.Text = "--"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(771, 111)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(54, 18)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Name:"
        '
        'lblNameB
        '
        Me.lblNameB.Location = New System.Drawing.Point(877, 111)
        Me.lblNameB.Name = "lblNameB"
        Me.lblNameB.Size = New System.Drawing.Size(162, 18)
        Me.lblNameB.TabIndex = 2
        Me.lblNameB.Text = "--"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(771, 141)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(82, 18)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Full Name:"
        '
        'lblFullNameB
        '
        Me.lblFullNameB.Location = New System.Drawing.Point(877, 141)
        Me.lblFullNameB.Name = "lblFullNameB"
        Me.lblFullNameB.Size = New System.Drawing.Size(162, 18)
        Me.lblFullNameB.TabIndex = 2
        Me.lblFullNameB.Text = "--"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(771, 171)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(45, 18)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "AKA:"
        '
        'lblAKAB
        '
        Me.lblAKAB.Location = New System.Drawing.Point(877, 171)
        Me.lblAKAB.Name = "lblAKAB"
        Me.lblAKAB.Size = New System.Drawing.Size(385, 18)
        Me.lblAKAB.TabIndex = 2
        Me.lblAKAB.Text = "--"
        '
        'rtbDescB
        '
        Me.rtbDescB.Location = New System.Drawing.Point(822, 28)
        Me.rtbDescB.Name = "rtbDescB"
        Me.rtbDescB.Size = New System.Drawing.Size(412, 117)
        Me.rtbDescB.TabIndex = 1
        Me.rtbDescB.Text = ""
        '
        'rtbBioB
        '
        Me.rtbBioB.Location = New System.Drawing.Point(822, 21)
        Me.rtbBioB.Name = "rtbBioB"
        Me.rtbBioB.Size = New System.Drawing.Size(412, 111)
        Me.rtbBioB.TabIndex = 1
        Me.rtbBioB.Text = ""
        '
        'rtbNotesB
        '
        Me.rtbNotesB.Location = New System.Drawing.Point(822, 24)
        Me.rtbNotesB.Name = "rtbNotesB"
        Me.rtbNotesB.Size = New System.Drawing.Size(412, 117)
        Me.rtbNotesB.TabIndex = 1
        Me.rtbNotesB.Text = ""
        '
        'cmbViewWhat
        '
        Me.cmbViewWhat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbViewWhat.FormattingEnabled = True
        Me.cmbViewWhat.Items.AddRange(New Object() {"Characters", "Locations", "Items"})
        Me.cmbViewWhat.Location = New System.Drawing.Point(576, 10)
        Me.cmbViewWhat.Name = "cmbViewWhat"
        Me.cmbViewWhat.Size = New System.Drawing.Size(162, 26)
        Me.cmbViewWhat.TabIndex = 4
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(475, 13)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(83, 18)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "View What"
        '
        'cmdUnlink
        '
        Me.cmdUnlink.Location = New System.Drawing.Point(510, 118)
        Me.cmdUnlink.Name = "cmdUnlink"
        Me.cmdUnlink.Size = New System.Drawing.Size(145, 41)
        Me.cmdUnlink.TabIndex = 5
        Me.cmdUnlink.Text = "Break Link"
        Me.ToolTip1.SetToolTip(Me.cmdUnlink, "For the secondary record, resets the link to parent.")
        Me.cmdUnlink.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rtbDescB)
        Me.GroupBox1.Controls.Add(Me.rtbDescA)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 230)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1250, 155)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Description"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rtbBioB)
        Me.GroupBox2.Controls.Add(Me.rtbBioA)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 388)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1250, 150)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Bio (Characters Only)"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rtbNotesB)
        Me.GroupBox3.Controls.Add(Me.rtbNotesA)
        Me.GroupBox3.Controls.Add(Me.cmdSaveFields)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 542)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1250, 156)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Notes"
        '
        'cmdSaveFields
        '
        Me.cmdSaveFields.Location = New System.Drawing.Point(564, 100)
        Me.cmdSaveFields.Name = "cmdSaveFields"
        Me.cmdSaveFields.Size = New System.Drawing.Size(116, 41)
        Me.cmdSaveFields.TabIndex = 5
        Me.cmdSaveFields.Text = "Save Fields"
        Me.cmdSaveFields.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(73, 200)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(61, 18)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "Project:"
        '
        'lblProjectA
        '
        Me.lblProjectA.Location = New System.Drawing.Point(179, 200)
        Me.lblProjectA.Name = "lblProjectA"
        Me.lblProjectA.Size = New System.Drawing.Size(162, 18)
        Me.lblProjectA.TabIndex = 2
        Me.lblProjectA.Text = "--"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(771, 200)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(61, 18)
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "Project:"
        '
        'lblProjectB
        '
        Me.lblProjectB.Location = New System.Drawing.Point(877, 200)
        Me.lblProjectB.Name = "lblProjectB"
        Me.lblProjectB.Size = New System.Drawing.Size(162, 18)
        Me.lblProjectB.TabIndex = 2
        Me.lblProjectB.Text = "--"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(774, 710)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(137, 41)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "Help"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(1144, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 21)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Record B"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(73, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 18)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Record Type:"
        '
        'cmdMakeBChildOfA
        '
        Me.cmdMakeBChildOfA.Location = New System.Drawing.Point(76, 42)
        Me.cmdMakeBChildOfA.Name = "cmdMakeBChildOfA"
        Me.cmdMakeBChildOfA.Size = New System.Drawing.Size(157, 27)
        Me.cmdMakeBChildOfA.TabIndex = 12
        Me.cmdMakeBChildOfA.Text = "Make Parent of B"
        Me.cmdMakeBChildOfA.UseVisualStyleBackColor = True
        '
        'cmdMakeAChildOfB
        '
        Me.cmdMakeAChildOfB.Location = New System.Drawing.Point(774, 42)
        Me.cmdMakeAChildOfB.Name = "cmdMakeAChildOfB"
        Me.cmdMakeAChildOfB.Size = New System.Drawing.Size(157, 27)
        Me.cmdMakeAChildOfB.TabIndex = 12
        Me.cmdMakeAChildOfB.Text = "Make Parent of A"
        Me.cmdMakeAChildOfB.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(347, 84)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 18)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Parent:"
        '
        'lblParentA
        '
        Me.lblParentA.Location = New System.Drawing.Point(411, 84)
        Me.lblParentA.Name = "lblParentA"
        Me.lblParentA.Size = New System.Drawing.Size(181, 18)
        Me.lblParentA.TabIndex = 2
        Me.lblParentA.Text = "--"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(1006, 84)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 18)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Parent:"
        '
        'lblParentB
        '
        Me.lblParentB.Location = New System.Drawing.Point(1070, 84)
        Me.lblParentB.Name = "lblParentB"
        Me.lblParentB.Size = New System.Drawing.Size(181, 18)
        Me.lblParentB.TabIndex = 2
        Me.lblParentB.Text = "--"
        '
        'frmEditGlobalRecords
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1276, 763)
        Me.Controls.Add(Me.cmdMakeAChildOfB)
        Me.Controls.Add(Me.cmdMakeBChildOfA)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdUnlink)
        Me.Controls.Add(Me.cmbViewWhat)
        Me.Controls.Add(Me.lblAKAB)
        Me.Controls.Add(Me.lblProjectB)
        Me.Controls.Add(Me.lblProjectA)
        Me.Controls.Add(Me.lblAKAA)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblFullNameB)
        Me.Controls.Add(Me.lblFullNameA)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblNameB)
        Me.Controls.Add(Me.lblNameA)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblRecTypeB)
        Me.Controls.Add(Me.lblParentB)
        Me.Controls.Add(Me.lblParentA)
        Me.Controls.Add(Me.lblRecTypeA)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbRecordB)
        Me.Controls.Add(Me.cmbRecordA)
        Me.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmEditGlobalRecords"
        Me.Text = "Edit Global Records"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmbRecordA As ComboBox
    Friend WithEvents cmbRecordB As ComboBox
    Friend WithEvents rtbDescA As RichTextBox
    Friend WithEvents rtbBioA As RichTextBox
    Friend WithEvents rtbNotesA As RichTextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lblRecTypeA As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblNameA As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents lblFullNameA As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents lblAKAA As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents lblRecTypeB As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents lblNameB As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents lblFullNameB As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents lblAKAB As Label
    Friend WithEvents rtbDescB As RichTextBox
    Friend WithEvents rtbBioB As RichTextBox
    Friend WithEvents rtbNotesB As RichTextBox
    Friend WithEvents cmbViewWhat As ComboBox
    Friend WithEvents Label17 As Label
    Friend WithEvents cmdUnlink As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label18 As Label
    Friend WithEvents lblProjectA As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents lblProjectB As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents cmdSaveFields As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents cmdMakeBChildOfA As Button
    Friend WithEvents cmdMakeAChildOfB As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents lblParentA As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents lblParentB As Label
End Class
