<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditBookDetails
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditBookDetails))
        Me.cmdAuthorToSort = New System.Windows.Forms.Button()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.cmdTitleToSort = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.txtLanguage = New System.Windows.Forms.TextBox()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPublisher = New System.Windows.Forms.TextBox()
        Me.txtRecipeName = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.txtTags = New System.Windows.Forms.TextBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtSeriesNumber = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSeriesName = New System.Windows.Forms.TextBox()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtTitleSort = New System.Windows.Forms.TextBox()
        Me.dtPubDate = New System.Windows.Forms.DateTimePicker()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmdPickCover = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtBlurb = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtAuthor = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtAuthorSort = New System.Windows.Forms.TextBox()
        Me.txtCoverFile = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdAuthorToSort
        '
        Me.cmdAuthorToSort.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAuthorToSort.Location = New System.Drawing.Point(476, 125)
        Me.cmdAuthorToSort.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAuthorToSort.Name = "cmdAuthorToSort"
        Me.cmdAuthorToSort.Size = New System.Drawing.Size(31, 28)
        Me.cmdAuthorToSort.TabIndex = 64
        Me.cmdAuthorToSort.Text = ">"
        Me.cmdAuthorToSort.UseVisualStyleBackColor = True
        '
        'cmdImport
        '
        Me.cmdImport.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdImport.Location = New System.Drawing.Point(449, 597)
        Me.cmdImport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(77, 47)
        Me.cmdImport.TabIndex = 44
        Me.cmdImport.Text = "Import"
        Me.cmdImport.UseVisualStyleBackColor = True
        '
        'cmdTitleToSort
        '
        Me.cmdTitleToSort.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdTitleToSort.Location = New System.Drawing.Point(476, 87)
        Me.cmdTitleToSort.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdTitleToSort.Name = "cmdTitleToSort"
        Me.cmdTitleToSort.Size = New System.Drawing.Size(31, 28)
        Me.cmdTitleToSort.TabIndex = 63
        Me.cmdTitleToSort.Text = ">"
        Me.cmdTitleToSort.UseVisualStyleBackColor = True
        '
        'cmdExport
        '
        Me.cmdExport.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdExport.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cmdExport.Location = New System.Drawing.Point(544, 597)
        Me.cmdExport.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(84, 47)
        Me.cmdExport.TabIndex = 41
        Me.cmdExport.Text = "Export"
        Me.cmdExport.UseVisualStyleBackColor = True
        '
        'txtLanguage
        '
        Me.txtLanguage.Location = New System.Drawing.Point(580, 263)
        Me.txtLanguage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtLanguage.Name = "txtLanguage"
        Me.txtLanguage.Size = New System.Drawing.Size(277, 25)
        Me.txtLanguage.TabIndex = 62
        Me.txtLanguage.Text = "English"
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdDelete.Location = New System.Drawing.Point(292, 598)
        Me.cmdDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(61, 42)
        Me.cmdDelete.TabIndex = 37
        Me.cmdDelete.Text = "X"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(492, 267)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(75, 16)
        Me.Label16.TabIndex = 59
        Me.Label16.Text = "Language:"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(64, 628)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(176, 16)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "Ebook Configuration Name"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtPublisher
        '
        Me.txtPublisher.Location = New System.Drawing.Point(202, 263)
        Me.txtPublisher.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPublisher.Name = "txtPublisher"
        Me.txtPublisher.Size = New System.Drawing.Size(253, 25)
        Me.txtPublisher.TabIndex = 61
        Me.txtPublisher.Text = "Harbor Lane Press"
        '
        'txtRecipeName
        '
        Me.txtRecipeName.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtRecipeName.Location = New System.Drawing.Point(46, 594)
        Me.txtRecipeName.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.txtRecipeName.Name = "txtRecipeName"
        Me.txtRecipeName.Size = New System.Drawing.Size(225, 25)
        Me.txtRecipeName.TabIndex = 32
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(25, 267)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(162, 25)
        Me.Label15.TabIndex = 58
        Me.Label15.Text = "Publisher:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdOk.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cmdOk.Location = New System.Drawing.Point(824, 597)
        Me.cmdOk.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(180, 47)
        Me.cmdOk.TabIndex = 31
        Me.cmdOk.Text = "Save and Close"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'txtTags
        '
        Me.txtTags.Location = New System.Drawing.Point(202, 310)
        Me.txtTags.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTags.Name = "txtTags"
        Me.txtTags.Size = New System.Drawing.Size(655, 25)
        Me.txtTags.TabIndex = 60
        Me.txtTags.Text = "science fiction,comedy,series,humor,humour,starcourier,series,novel,scifi,sci-fi,co" &
    "medy novel,science fiction comedy"
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdSave.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cmdSave.Location = New System.Drawing.Point(684, 597)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(83, 47)
        Me.cmdSave.TabIndex = 33
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(59, 314)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(126, 25)
        Me.Label13.TabIndex = 57
        Me.Label13.Text = "Tags:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSeriesNumber
        '
        Me.txtSeriesNumber.Location = New System.Drawing.Point(768, 205)
        Me.txtSeriesNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSeriesNumber.Name = "txtSeriesNumber"
        Me.txtSeriesNumber.Size = New System.Drawing.Size(90, 25)
        Me.txtSeriesNumber.TabIndex = 56
        Me.txtSeriesNumber.Text = "8"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(244, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(573, 41)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "You can set up multiple epub details pages per project."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(689, 209)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 16)
        Me.Label12.TabIndex = 53
        Me.Label12.Text = "Number:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(67, 91)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(126, 25)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "Title:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSeriesName
        '
        Me.txtSeriesName.Location = New System.Drawing.Point(479, 205)
        Me.txtSeriesName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSeriesName.Name = "txtSeriesName"
        Me.txtSeriesName.Size = New System.Drawing.Size(179, 25)
        Me.txtSeriesName.TabIndex = 55
        Me.txtSeriesName.Text = "Star Courier"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(202, 87)
        Me.txtTitle.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(263, 25)
        Me.txtTitle.TabIndex = 34
        Me.txtTitle.Text = "Star Courier 7: Far Orbit"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(354, 209)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(91, 16)
        Me.Label11.TabIndex = 54
        Me.Label11.Text = "Series Name:"
        '
        'txtTitleSort
        '
        Me.txtTitleSort.Location = New System.Drawing.Point(571, 87)
        Me.txtTitleSort.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTitleSort.Name = "txtTitleSort"
        Me.txtTitleSort.Size = New System.Drawing.Size(286, 25)
        Me.txtTitleSort.TabIndex = 36
        Me.txtTitleSort.Text = "Star Courier 7: Far Orbit"
        '
        'dtPubDate
        '
        Me.dtPubDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPubDate.Location = New System.Drawing.Point(202, 206)
        Me.dtPubDate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dtPubDate.Name = "dtPubDate"
        Me.dtPubDate.Size = New System.Drawing.Size(138, 25)
        Me.dtPubDate.TabIndex = 52
        Me.dtPubDate.Value = New Date(2018, 3, 15, 0, 0, 0, 0)
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(515, 91)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(37, 16)
        Me.Label19.TabIndex = 39
        Me.Label19.Text = "Sort:"
        '
        'cmdPickCover
        '
        Me.cmdPickCover.Location = New System.Drawing.Point(865, 165)
        Me.cmdPickCover.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdPickCover.Name = "cmdPickCover"
        Me.cmdPickCover.Size = New System.Drawing.Size(50, 31)
        Me.cmdPickCover.TabIndex = 51
        Me.cmdPickCover.Text = ". . ."
        Me.cmdPickCover.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(45, 129)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(145, 25)
        Me.Label7.TabIndex = 42
        Me.Label7.Text = "Author:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtBlurb
        '
        Me.txtBlurb.AcceptsReturn = True
        Me.txtBlurb.AcceptsTab = True
        Me.txtBlurb.Location = New System.Drawing.Point(202, 356)
        Me.txtBlurb.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtBlurb.Multiline = True
        Me.txtBlurb.Name = "txtBlurb"
        Me.txtBlurb.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBlurb.Size = New System.Drawing.Size(655, 170)
        Me.txtBlurb.TabIndex = 50
        Me.txtBlurb.Text = resources.GetString("txtBlurb.Text")
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(515, 129)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 16)
        Me.Label14.TabIndex = 40
        Me.Label14.Text = "Sort:"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(59, 356)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(133, 25)
        Me.Label10.TabIndex = 49
        Me.Label10.Text = "Blurb:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAuthor
        '
        Me.txtAuthor.Location = New System.Drawing.Point(202, 125)
        Me.txtAuthor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAuthor.Name = "txtAuthor"
        Me.txtAuthor.Size = New System.Drawing.Size(263, 25)
        Me.txtAuthor.TabIndex = 45
        Me.txtAuthor.Text = "Alex Morgan"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(17, 209)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(173, 25)
        Me.Label9.TabIndex = 48
        Me.Label9.Text = "Publication Date:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAuthorSort
        '
        Me.txtAuthorSort.Location = New System.Drawing.Point(571, 125)
        Me.txtAuthorSort.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAuthorSort.Name = "txtAuthorSort"
        Me.txtAuthorSort.Size = New System.Drawing.Size(286, 25)
        Me.txtAuthorSort.TabIndex = 43
        Me.txtAuthorSort.Text = "Morgan, Alex"
        '
        'txtCoverFile
        '
        Me.txtCoverFile.Location = New System.Drawing.Point(202, 164)
        Me.txtCoverFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtCoverFile.Name = "txtCoverFile"
        Me.txtCoverFile.Size = New System.Drawing.Size(655, 25)
        Me.txtCoverFile.TabIndex = 47
        Me.txtCoverFile.Text = "Courier 07.jpg"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(23, 167)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(166, 25)
        Me.Label8.TabIndex = 46
        Me.Label8.Text = "Cover file:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmEditBookDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1022, 662)
        Me.Controls.Add(Me.cmdAuthorToSort)
        Me.Controls.Add(Me.cmdImport)
        Me.Controls.Add(Me.cmdTitleToSort)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.txtLanguage)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtPublisher)
        Me.Controls.Add(Me.txtRecipeName)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.txtTags)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtSeriesNumber)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtSeriesName)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtTitleSort)
        Me.Controls.Add(Me.dtPubDate)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.cmdPickCover)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtBlurb)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtAuthor)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtAuthorSort)
        Me.Controls.Add(Me.txtCoverFile)
        Me.Controls.Add(Me.Label8)
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmEditBookDetails"
        Me.Text = "Book Details"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdAuthorToSort As Button
    Friend WithEvents cmdImport As Button
    Friend WithEvents cmdTitleToSort As Button
    Friend WithEvents cmdExport As Button
    Friend WithEvents txtLanguage As TextBox
    Friend WithEvents cmdDelete As Button
    Friend WithEvents Label16 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtPublisher As TextBox
    Friend WithEvents txtRecipeName As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents cmdOk As Button
    Friend WithEvents txtTags As TextBox
    Friend WithEvents cmdSave As Button
    Friend WithEvents Label13 As Label
    Friend WithEvents txtSeriesNumber As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtSeriesName As TextBox
    Friend WithEvents txtTitle As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtTitleSort As TextBox
    Friend WithEvents dtPubDate As DateTimePicker
    Friend WithEvents Label19 As Label
    Friend WithEvents cmdPickCover As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents txtBlurb As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txtAuthor As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtAuthorSort As TextBox
    Friend WithEvents txtCoverFile As TextBox
    Friend WithEvents Label8 As Label
End Class
