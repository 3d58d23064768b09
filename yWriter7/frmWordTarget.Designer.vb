<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmWordTarget
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As ToolTip
    Public WithEvents cmdSave As Button
    Public WithEvents cmdCopy As Button
    Public WithEvents cmdExit As Button
    Public WithEvents txtWordsToWrite As TextBox
    Public WithEvents txtStartCount As TextBox
    Public WithEvents Label11 As Label
    Public WithEvents lblTotalWords As Label
    Public WithEvents lblMid As Label
    Public WithEvents lblEnd As Label
    Public WithEvents lblStart As Label
    Public WithEvents Label9 As Label
    Public WithEvents lblNumDays As Label
    Public WithEvents lblWordsPerDay As Label
    Public WithEvents Label7 As Label
    Public WithEvents lblProjCount As Label
    Public WithEvents Label6 As Label
    Public WithEvents Label5 As Label
    Public WithEvents Label4 As Label
    Public WithEvents Label3 As Label
    Public WithEvents Label2 As Label
    Public WithEvents lblStartDate As Label
    Public WithEvents lblEndDate As Label
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCopy = New System.Windows.Forms.Button()
        Me.txtWordsToWrite = New System.Windows.Forms.TextBox()
        Me.txtStartCount = New System.Windows.Forms.TextBox()
        Me.lblTotalWords = New System.Windows.Forms.Label()
        Me.lblMid = New System.Windows.Forms.Label()
        Me.lblEnd = New System.Windows.Forms.Label()
        Me.lblStart = New System.Windows.Forms.Label()
        Me.lblNumDays = New System.Windows.Forms.Label()
        Me.lblWordsPerDay = New System.Windows.Forms.Label()
        Me.lblProjCount = New System.Windows.Forms.Label()
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.lblEndDate = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblAuthor = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdCopy
        '
        Me.cmdCopy.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCopy.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCopy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCopy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCopy.Location = New System.Drawing.Point(163, 219)
        Me.cmdCopy.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCopy.Size = New System.Drawing.Size(165, 30)
        Me.cmdCopy.TabIndex = 23
        Me.cmdCopy.Text = "^ Copy value ^"
        Me.ToolTip1.SetToolTip(Me.cmdCopy, "Reads this value from 'Words in Project Now'")
        Me.cmdCopy.UseVisualStyleBackColor = True
        '
        'txtWordsToWrite
        '
        Me.txtWordsToWrite.AcceptsReturn = True
        Me.txtWordsToWrite.BackColor = System.Drawing.SystemColors.Window
        Me.txtWordsToWrite.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWordsToWrite.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWordsToWrite.Location = New System.Drawing.Point(486, 176)
        Me.txtWordsToWrite.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtWordsToWrite.MaxLength = 6
        Me.txtWordsToWrite.Name = "txtWordsToWrite"
        Me.txtWordsToWrite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWordsToWrite.Size = New System.Drawing.Size(163, 25)
        Me.txtWordsToWrite.TabIndex = 10
        Me.txtWordsToWrite.Text = "50000"
        Me.txtWordsToWrite.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtWordsToWrite, "This is the NET TOTAL words you want to write in the specified time.")
        '
        'txtStartCount
        '
        Me.txtStartCount.AcceptsReturn = True
        Me.txtStartCount.BackColor = System.Drawing.SystemColors.Window
        Me.txtStartCount.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStartCount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStartCount.Location = New System.Drawing.Point(163, 180)
        Me.txtStartCount.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtStartCount.MaxLength = 6
        Me.txtStartCount.Name = "txtStartCount"
        Me.txtStartCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStartCount.Size = New System.Drawing.Size(163, 25)
        Me.txtStartCount.TabIndex = 9
        Me.txtStartCount.Text = "0"
        Me.txtStartCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtStartCount, "Set to Current Word Count or higher if you have already started this project.")
        '
        'lblTotalWords
        '
        Me.lblTotalWords.BackColor = System.Drawing.SystemColors.Control
        Me.lblTotalWords.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotalWords.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotalWords.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTotalWords.Location = New System.Drawing.Point(385, 298)
        Me.lblTotalWords.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTotalWords.Name = "lblTotalWords"
        Me.lblTotalWords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotalWords.Size = New System.Drawing.Size(165, 41)
        Me.lblTotalWords.TabIndex = 25
        Me.lblTotalWords.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblTotalWords, "Number of words in project.")
        '
        'lblMid
        '
        Me.lblMid.BackColor = System.Drawing.SystemColors.Control
        Me.lblMid.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMid.Location = New System.Drawing.Point(229, 476)
        Me.lblMid.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMid.Name = "lblMid"
        Me.lblMid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMid.Size = New System.Drawing.Size(196, 35)
        Me.lblMid.TabIndex = 22
        Me.lblMid.Text = "0"
        Me.lblMid.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblMid, "Completed word count")
        '
        'lblEnd
        '
        Me.lblEnd.BackColor = System.Drawing.SystemColors.Control
        Me.lblEnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEnd.Location = New System.Drawing.Point(476, 476)
        Me.lblEnd.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEnd.Size = New System.Drawing.Size(132, 35)
        Me.lblEnd.TabIndex = 21
        Me.lblEnd.Text = "0"
        Me.lblEnd.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblEnd, "Target word count")
        '
        'lblStart
        '
        Me.lblStart.BackColor = System.Drawing.SystemColors.Control
        Me.lblStart.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStart.Location = New System.Drawing.Point(90, 477)
        Me.lblStart.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStart.Size = New System.Drawing.Size(104, 35)
        Me.lblStart.TabIndex = 20
        Me.lblStart.Text = "0"
        Me.ToolTip1.SetToolTip(Me.lblStart, "Starting word count")
        '
        'lblNumDays
        '
        Me.lblNumDays.BackColor = System.Drawing.SystemColors.Control
        Me.lblNumDays.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNumDays.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNumDays.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNumDays.Location = New System.Drawing.Point(142, 373)
        Me.lblNumDays.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNumDays.Name = "lblNumDays"
        Me.lblNumDays.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNumDays.Size = New System.Drawing.Size(165, 41)
        Me.lblNumDays.TabIndex = 16
        Me.lblNumDays.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblNumDays, "Target - (Current Count - Starting Count) / Days Left")
        '
        'lblWordsPerDay
        '
        Me.lblWordsPerDay.BackColor = System.Drawing.SystemColors.Control
        Me.lblWordsPerDay.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWordsPerDay.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWordsPerDay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWordsPerDay.Location = New System.Drawing.Point(385, 373)
        Me.lblWordsPerDay.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblWordsPerDay.Name = "lblWordsPerDay"
        Me.lblWordsPerDay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWordsPerDay.Size = New System.Drawing.Size(165, 41)
        Me.lblWordsPerDay.TabIndex = 15
        Me.lblWordsPerDay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblWordsPerDay, "Target - (Current Count - Starting Count) / Days Left")
        '
        'lblProjCount
        '
        Me.lblProjCount.BackColor = System.Drawing.SystemColors.Control
        Me.lblProjCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProjCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProjCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProjCount.Location = New System.Drawing.Point(142, 298)
        Me.lblProjCount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblProjCount.Name = "lblProjCount"
        Me.lblProjCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProjCount.Size = New System.Drawing.Size(165, 41)
        Me.lblProjCount.TabIndex = 13
        Me.lblProjCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblProjCount, "Number of words in project.")
        '
        'lblStartDate
        '
        Me.lblStartDate.BackColor = System.Drawing.SystemColors.Window
        Me.lblStartDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStartDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStartDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStartDate.Location = New System.Drawing.Point(163, 124)
        Me.lblStartDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStartDate.Size = New System.Drawing.Size(165, 33)
        Me.lblStartDate.TabIndex = 2
        Me.lblStartDate.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblStartDate, "Project Deadline")
        '
        'lblEndDate
        '
        Me.lblEndDate.BackColor = System.Drawing.SystemColors.Window
        Me.lblEndDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEndDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEndDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEndDate.Location = New System.Drawing.Point(486, 122)
        Me.lblEndDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEndDate.Size = New System.Drawing.Size(165, 35)
        Me.lblEndDate.TabIndex = 1
        Me.lblEndDate.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblEndDate, "Project Deadline")
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Location = New System.Drawing.Point(541, 554)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(108, 53)
        Me.cmdSave.TabIndex = 27
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(25, 554)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(108, 53)
        Me.cmdExit.TabIndex = 11
        Me.cmdExit.Text = "Cancel"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(336, 269)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(269, 29)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Total words at end date:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(106, 345)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(235, 28)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Number of days left:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(339, 345)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(251, 28)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Words to write per day:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(95, 270)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(251, 32)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Words in Project now:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(342, 181)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(136, 30)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Words to write:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(15, 183)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(141, 27)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Starting count:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(30, 125)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(125, 33)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Start Date:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(357, 123)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(120, 35)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "End Date:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(262, 554)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(112, 53)
        Me.cmdHelp.TabIndex = 28
        Me.cmdHelp.Text = "Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(90, 448)
        Me.ProgressBar1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(518, 23)
        Me.ProgressBar1.TabIndex = 29
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.SystemColors.Window
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Location = New System.Drawing.Point(177, 24)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(407, 33)
        Me.lblTitle.TabIndex = 30
        '
        'lblAuthor
        '
        Me.lblAuthor.BackColor = System.Drawing.SystemColors.Window
        Me.lblAuthor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAuthor.Location = New System.Drawing.Point(177, 67)
        Me.lblAuthor.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.Size = New System.Drawing.Size(407, 34)
        Me.lblAuthor.TabIndex = 31
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(27, 26)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(125, 33)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Project Title:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(27, 68)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(125, 33)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Author:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStatus.ForeColor = System.Drawing.Color.Red
        Me.lblStatus.Location = New System.Drawing.Point(72, 512)
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStatus.Size = New System.Drawing.Size(508, 30)
        Me.lblStatus.TabIndex = 19
        Me.lblStatus.Text = "Status"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmWordTarget
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(686, 621)
        Me.Controls.Add(Me.lblAuthor)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCopy)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.txtWordsToWrite)
        Me.Controls.Add(Me.txtStartCount)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblTotalWords)
        Me.Controls.Add(Me.lblMid)
        Me.Controls.Add(Me.lblEnd)
        Me.Controls.Add(Me.lblStart)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblNumDays)
        Me.Controls.Add(Me.lblWordsPerDay)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblProjCount)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblStartDate)
        Me.Controls.Add(Me.lblEndDate)
        Me.Controls.Add(Me.Label2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWordTarget"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Word Count Target"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdHelp As Button
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents lblTitle As Label
    Friend WithEvents lblAuthor As Label
    Public WithEvents Label1 As Label
    Public WithEvents Label8 As Label
    Public WithEvents lblStatus As Label
End Class
