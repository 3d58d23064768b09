<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChapterPrintSetup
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
        chkIncludeAll = New Windows.Forms.CheckBox()
        chkSceneTitles = New Windows.Forms.CheckBox()
        cmdOk = New Windows.Forms.Button()
        cmdCancel = New Windows.Forms.Button()
        SuspendLayout()
        ' 
        ' chkIncludeAll
        ' 
        chkIncludeAll.Location = New Drawing.Point(61, 49)
        chkIncludeAll.Margin = New Padding(3, 4, 3, 4)
        chkIncludeAll.Name = "chkIncludeAll"
        chkIncludeAll.Size = New Drawing.Size(343, 22)
        chkIncludeAll.TabIndex = 0
        chkIncludeAll.Text = "Print scene summaries and other details"
        chkIncludeAll.UseVisualStyleBackColor = True
        ' 
        ' chkSceneTitles
        ' 
        chkSceneTitles.Location = New Drawing.Point(61, 80)
        chkSceneTitles.Margin = New Padding(3, 4, 3, 4)
        chkSceneTitles.Name = "chkSceneTitles"
        chkSceneTitles.Size = New Drawing.Size(343, 22)
        chkSceneTitles.TabIndex = 1
        chkSceneTitles.Text = "Print scene titles"
        chkSceneTitles.UseVisualStyleBackColor = True
        ' 
        ' cmdOk
        ' 
        cmdOk.Anchor = Windows.Forms.AnchorStyles.Bottom Or Windows.Forms.AnchorStyles.Right
        cmdOk.DialogResult = Windows.Forms.DialogResult.OK
        cmdOk.Location = New Drawing.Point(463, 164)
        cmdOk.Margin = New Padding(3, 4, 3, 4)
        cmdOk.Name = "cmdOk"
        cmdOk.Size = New Drawing.Size(87, 30)
        cmdOk.TabIndex = 2
        cmdOk.Text = "Ok"
        cmdOk.UseVisualStyleBackColor = True
        ' 
        ' cmdCancel
        ' 
        cmdCancel.Anchor = Windows.Forms.AnchorStyles.Bottom Or Windows.Forms.AnchorStyles.Left
        cmdCancel.DialogResult = Windows.Forms.DialogResult.Cancel
        cmdCancel.Location = New Drawing.Point(12, 164)
        cmdCancel.Margin = New Padding(3, 4, 3, 4)
        cmdCancel.Name = "cmdCancel"
        cmdCancel.Size = New Drawing.Size(87, 30)
        cmdCancel.TabIndex = 3
        cmdCancel.Text = "Cancel"
        cmdCancel.UseVisualStyleBackColor = True
        ' 
        ' frmChapterPrintSetup
        ' 
        AutoScaleDimensions = New Drawing.SizeF(7F, 17F)
        AutoScaleMode = Windows.Forms.AutoScaleMode.Font
        ClientSize = New Drawing.Size(562, 207)
        Controls.Add(cmdCancel)
        Controls.Add(cmdOk)
        Controls.Add(chkSceneTitles)
        Controls.Add(chkIncludeAll)
        Font = New Drawing.Font("Segoe UI", 10F)
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Margin = New Padding(3, 4, 3, 4)
        Name = "frmChapterPrintSetup"
        StartPosition = Windows.Forms.FormStartPosition.CenterParent
        Text = "Chapter Printing"
        ResumeLayout(False)

    End Sub

    Friend WithEvents chkIncludeAll As Windows.Forms.CheckBox
    Friend WithEvents chkSceneTitles As Windows.Forms.CheckBox
    Friend WithEvents cmdOk As Windows.Forms.Button
    Friend WithEvents cmdCancel As Windows.Forms.Button
End Class
