<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmWordLog
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdResetToday = New System.Windows.Forms.Button()
        Me.cmdClip = New System.Windows.Forms.Button()
        Me.cmdWipeLog = New System.Windows.Forms.Button()
        Me.ListWords = New LibLorbetoControls.CustomControls.SJList()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(524, 548)
        Me.ListView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(23, 58)
        Me.ListView1.Sorting = System.Windows.Forms.SortOrder.Descending
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.ListView1.Visible = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Date"
        Me.ColumnHeader1.Width = 87
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Progressive"
        Me.ColumnHeader2.Width = 106
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Daily"
        Me.ColumnHeader3.Width = 89
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "With Unused"
        Me.ColumnHeader4.Width = 129
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Daily"
        Me.ColumnHeader5.Width = 119
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdOK.Location = New System.Drawing.Point(580, 548)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(114, 66)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "Close"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdResetToday
        '
        Me.cmdResetToday.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdResetToday.Location = New System.Drawing.Point(214, 548)
        Me.cmdResetToday.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdResetToday.Name = "cmdResetToday"
        Me.cmdResetToday.Size = New System.Drawing.Size(132, 66)
        Me.cmdResetToday.TabIndex = 1
        Me.cmdResetToday.Text = "Reset Today's Count"
        Me.cmdResetToday.UseVisualStyleBackColor = True
        '
        'cmdClip
        '
        Me.cmdClip.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdClip.Location = New System.Drawing.Point(12, 548)
        Me.cmdClip.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdClip.Name = "cmdClip"
        Me.cmdClip.Size = New System.Drawing.Size(131, 66)
        Me.cmdClip.TabIndex = 1
        Me.cmdClip.Text = "Copy to clipboard"
        Me.cmdClip.UseVisualStyleBackColor = True
        '
        'cmdWipeLog
        '
        Me.cmdWipeLog.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdWipeLog.Location = New System.Drawing.Point(414, 548)
        Me.cmdWipeLog.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdWipeLog.Name = "cmdWipeLog"
        Me.cmdWipeLog.Size = New System.Drawing.Size(104, 66)
        Me.cmdWipeLog.TabIndex = 1
        Me.cmdWipeLog.Text = "Wipe Entire Log"
        Me.cmdWipeLog.UseVisualStyleBackColor = True
        '
        'ListWords
        '
        Me.ListWords.AllowDrop = True
        ' Under Mono a list that scales itself with each font change grows over the buttons.
        Me.ListWords.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ListWords.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ListWords.FocusFrameColor = System.Drawing.SystemColors.GrayText
        Me.ListWords.HighlightBG = System.Drawing.SystemColors.Highlight
        Me.ListWords.HighlightFG = System.Drawing.SystemColors.HighlightText
        Me.ListWords.IconResource = Nothing
        Me.ListWords.Location = New System.Drawing.Point(12, 13)
        Me.ListWords.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListWords.Name = "ListWords"
        Me.ListWords.Size = New System.Drawing.Size(682, 515)
        Me.ListWords.TabIndex = 2
        '
        'frmWordLog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(708, 629)
        Me.Controls.Add(Me.ListWords)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.cmdClip)
        Me.Controls.Add(Me.cmdWipeLog)
        Me.Controls.Add(Me.cmdResetToday)
        Me.Controls.Add(Me.cmdOK)
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmWordLog"
        Me.Text = "Daily Progress"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ListView1 As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdResetToday As Button
    Friend WithEvents cmdClip As Button
    Friend WithEvents cmdWipeLog As Button
    Friend WithEvents ListWords As LibLorbetoControls.CustomControls.SJList
End Class
