<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMobiEpub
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMobiEpub))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabControl1 = New LibLorbetoControls.clsTabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.cmdAuthorToSort = New System.Windows.Forms.Button()
        Me.cmdTitleToSort = New System.Windows.Forms.Button()
        Me.txtLanguage = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtPublisher = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtTags = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtSeriesNumber = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtSeriesName = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.dtPubDate = New System.Windows.Forms.DateTimePicker()
        Me.cmdPickCover = New System.Windows.Forms.Button()
        Me.txtBlurb = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtCoverFile = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtAuthorSort = New System.Windows.Forms.TextBox()
        Me.txtAuthor = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTitleSort = New System.Windows.Forms.TextBox()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ListActiveTags = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtTag = New System.Windows.Forms.TextBox()
        Me.ListAllTags = New System.Windows.Forms.ListBox()
        Me.cmdDeleteSelected = New System.Windows.Forms.Button()
        Me.cmdAddUpdate = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.chkOverrideMobi = New System.Windows.Forms.CheckBox()
        Me.chkExportToMobi = New System.Windows.Forms.CheckBox()
        Me.cmdMobiDefault = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtMobiPrefix = New System.Windows.Forms.TextBox()
        Me.txtMobiExclude = New System.Windows.Forms.TextBox()
        Me.txtMobiISBN = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblIsbn = New System.Windows.Forms.Label()
        Me.txtMobiParam = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.cmdEpubDefault = New System.Windows.Forms.Button()
        Me.chkOverrideEpub = New System.Windows.Forms.CheckBox()
        Me.txtEpubParam = New System.Windows.Forms.TextBox()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.chkExportToEpub = New System.Windows.Forms.CheckBox()
        Me.txtEpubExclude = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtEpubPrefix = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtEpubISBN = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmdCalibrePath = New System.Windows.Forms.Button()
        Me.txtCalibrePath = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.chkRunEpubCheck = New System.Windows.Forms.CheckBox()
        Me.cmdEpubCheckPath = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtEpubCheckPath = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtExportName = New System.Windows.Forms.TextBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(15, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(818, 56)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "You can set up multiple exporters per project. For example, an anthology could be" &
    " exported as one book, and you could also set up exporters for individual chapter" &
    "s (stories)"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Location = New System.Drawing.Point(12, 71)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(826, 426)
        Me.TabControl1.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.cmdAuthorToSort)
        Me.TabPage1.Controls.Add(Me.cmdTitleToSort)
        Me.TabPage1.Controls.Add(Me.txtLanguage)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.txtPublisher)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.txtTags)
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.txtSeriesNumber)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.txtSeriesName)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.dtPubDate)
        Me.TabPage1.Controls.Add(Me.cmdPickCover)
        Me.TabPage1.Controls.Add(Me.txtBlurb)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.txtCoverFile)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.txtAuthorSort)
        Me.TabPage1.Controls.Add(Me.txtAuthor)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Label19)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.txtTitleSort)
        Me.TabPage1.Controls.Add(Me.txtTitle)
        Me.TabPage1.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.TabPage1.Location = New System.Drawing.Point(4, 29)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(818, 393)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Ebook Settings"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'cmdAuthorToSort
        '
        Me.cmdAuthorToSort.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAuthorToSort.Location = New System.Drawing.Point(401, 61)
        Me.cmdAuthorToSort.Name = "cmdAuthorToSort"
        Me.cmdAuthorToSort.Size = New System.Drawing.Size(27, 23)
        Me.cmdAuthorToSort.TabIndex = 29
        Me.cmdAuthorToSort.Text = ">"
        Me.cmdAuthorToSort.UseVisualStyleBackColor = True
        '
        'cmdTitleToSort
        '
        Me.cmdTitleToSort.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdTitleToSort.Location = New System.Drawing.Point(401, 30)
        Me.cmdTitleToSort.Name = "cmdTitleToSort"
        Me.cmdTitleToSort.Size = New System.Drawing.Size(27, 23)
        Me.cmdTitleToSort.TabIndex = 29
        Me.cmdTitleToSort.Text = ">"
        Me.cmdTitleToSort.UseVisualStyleBackColor = True
        '
        'txtLanguage
        '
        Me.txtLanguage.Location = New System.Drawing.Point(490, 173)
        Me.txtLanguage.Name = "txtLanguage"
        Me.txtLanguage.Size = New System.Drawing.Size(238, 27)
        Me.txtLanguage.TabIndex = 28
        Me.txtLanguage.Text = "English"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(414, 176)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(77, 20)
        Me.Label16.TabIndex = 27
        Me.Label16.Text = "Language:"
        '
        'txtPublisher
        '
        Me.txtPublisher.Location = New System.Drawing.Point(166, 173)
        Me.txtPublisher.Name = "txtPublisher"
        Me.txtPublisher.Size = New System.Drawing.Size(217, 27)
        Me.txtPublisher.TabIndex = 28
        Me.txtPublisher.Text = "Example Press"
        Me.ToolTip1.SetToolTip(Me.txtPublisher, "Use the author's name if none")
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(14, 176)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(139, 20)
        Me.Label15.TabIndex = 27
        Me.Label15.Text = "Publisher:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtTags
        '
        Me.txtTags.Location = New System.Drawing.Point(166, 211)
        Me.txtTags.Name = "txtTags"
        Me.txtTags.Size = New System.Drawing.Size(562, 27)
        Me.txtTags.TabIndex = 28
        Me.txtTags.Text = "science fiction,comedy,series,humor,humour,lorbeto,series,novel,scifi,sci-fi,co" &
    "medy novel,science fiction comedy"
        Me.ToolTip1.SetToolTip(Me.txtTags, "Separate with commas")
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(43, 214)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(108, 20)
        Me.Label13.TabIndex = 27
        Me.Label13.Text = "Tags:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSeriesNumber
        '
        Me.txtSeriesNumber.Location = New System.Drawing.Point(651, 126)
        Me.txtSeriesNumber.Name = "txtSeriesNumber"
        Me.txtSeriesNumber.Size = New System.Drawing.Size(77, 27)
        Me.txtSeriesNumber.TabIndex = 26
        Me.txtSeriesNumber.Text = "8"
        Me.ToolTip1.SetToolTip(Me.txtSeriesNumber, "Leave blank if not part of a series")
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(583, 129)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 20)
        Me.Label12.TabIndex = 25
        Me.Label12.Text = "Number:"
        '
        'txtSeriesName
        '
        Me.txtSeriesName.Location = New System.Drawing.Point(403, 126)
        Me.txtSeriesName.Name = "txtSeriesName"
        Me.txtSeriesName.Size = New System.Drawing.Size(154, 27)
        Me.txtSeriesName.TabIndex = 26
        Me.txtSeriesName.Text = "Hal Lorbeto"
        Me.ToolTip1.SetToolTip(Me.txtSeriesName, "Leave blank if not part of a series")
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(296, 129)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(95, 20)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Series Name:"
        '
        'dtPubDate
        '
        Me.dtPubDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPubDate.Location = New System.Drawing.Point(166, 127)
        Me.dtPubDate.Name = "dtPubDate"
        Me.dtPubDate.Size = New System.Drawing.Size(119, 27)
        Me.dtPubDate.TabIndex = 24
        Me.dtPubDate.Value = New Date(2018, 3, 15, 0, 0, 0, 0)
        '
        'cmdPickCover
        '
        Me.cmdPickCover.Location = New System.Drawing.Point(734, 93)
        Me.cmdPickCover.Name = "cmdPickCover"
        Me.cmdPickCover.Size = New System.Drawing.Size(43, 25)
        Me.cmdPickCover.TabIndex = 23
        Me.cmdPickCover.Text = ". . ."
        Me.cmdPickCover.UseVisualStyleBackColor = True
        '
        'txtBlurb
        '
        Me.txtBlurb.AcceptsReturn = True
        Me.txtBlurb.AcceptsTab = True
        Me.txtBlurb.Location = New System.Drawing.Point(166, 248)
        Me.txtBlurb.Multiline = True
        Me.txtBlurb.Name = "txtBlurb"
        Me.txtBlurb.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBlurb.Size = New System.Drawing.Size(562, 105)
        Me.txtBlurb.TabIndex = 22
        Me.txtBlurb.Text = resources.GetString("txtBlurb.Text")
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(43, 248)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(114, 20)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Blurb:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(7, 129)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(148, 20)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Publication Date:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCoverFile
        '
        Me.txtCoverFile.Location = New System.Drawing.Point(166, 92)
        Me.txtCoverFile.Name = "txtCoverFile"
        Me.txtCoverFile.Size = New System.Drawing.Size(562, 27)
        Me.txtCoverFile.TabIndex = 18
        Me.txtCoverFile.Text = "Hal 08.jpg"
        Me.ToolTip1.SetToolTip(Me.txtCoverFile, "If the cover file has no path, the project folder will be search")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(13, 95)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(142, 20)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Cover file:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAuthorSort
        '
        Me.txtAuthorSort.Location = New System.Drawing.Point(482, 61)
        Me.txtAuthorSort.Name = "txtAuthorSort"
        Me.txtAuthorSort.Size = New System.Drawing.Size(246, 27)
        Me.txtAuthorSort.TabIndex = 16
        Me.txtAuthorSort.Text = "Doe, Jane"
        Me.ToolTip1.SetToolTip(Me.txtAuthorSort, "Author's surname, Authors first names")
        '
        'txtAuthor
        '
        Me.txtAuthor.Location = New System.Drawing.Point(166, 61)
        Me.txtAuthor.Name = "txtAuthor"
        Me.txtAuthor.Size = New System.Drawing.Size(226, 27)
        Me.txtAuthor.TabIndex = 16
        Me.txtAuthor.Text = "Jane Doe"
        Me.ToolTip1.SetToolTip(Me.txtAuthor, "First names, Surname")
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(434, 64)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(39, 20)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "Sort:"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(31, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(124, 20)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Author:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(434, 33)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(39, 20)
        Me.Label19.TabIndex = 14
        Me.Label19.Text = "Sort:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(50, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(108, 20)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Title:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtTitleSort
        '
        Me.txtTitleSort.Location = New System.Drawing.Point(482, 30)
        Me.txtTitleSort.Name = "txtTitleSort"
        Me.txtTitleSort.Size = New System.Drawing.Size(246, 27)
        Me.txtTitleSort.TabIndex = 13
        Me.txtTitleSort.Text = "Hal Lorbeto 7: Big Bang"
        Me.ToolTip1.SetToolTip(Me.txtTitleSort, "If your title starts with 'The' or 'A', repeat it here with ',The' or ',A' at the" &
        " end")
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(166, 30)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(226, 27)
        Me.txtTitle.TabIndex = 13
        Me.txtTitle.Text = "Hal Lorbeto 7: Big Bang"
        Me.ToolTip1.SetToolTip(Me.txtTitle, "Display title for the book")
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.GroupBox2)
        Me.TabPage5.Controls.Add(Me.GroupBox1)
        Me.TabPage5.Controls.Add(Me.Label29)
        Me.TabPage5.Controls.Add(Me.Label28)
        Me.TabPage5.Location = New System.Drawing.Point(4, 29)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(818, 393)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Export Tags"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ListActiveTags)
        Me.GroupBox2.Location = New System.Drawing.Point(20, 65)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(230, 286)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tag Filter"
        '
        'ListActiveTags
        '
        Me.ListActiveTags.AllowDrop = True
        Me.ListActiveTags.FormattingEnabled = True
        Me.ListActiveTags.ItemHeight = 20
        Me.ListActiveTags.Location = New System.Drawing.Point(16, 26)
        Me.ListActiveTags.Name = "ListActiveTags"
        Me.ListActiveTags.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListActiveTags.Size = New System.Drawing.Size(196, 244)
        Me.ListActiveTags.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtTag)
        Me.GroupBox1.Controls.Add(Me.ListAllTags)
        Me.GroupBox1.Controls.Add(Me.cmdDeleteSelected)
        Me.GroupBox1.Controls.Add(Me.cmdAddUpdate)
        Me.GroupBox1.Location = New System.Drawing.Point(399, 65)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(347, 286)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "All Exporter Tags"
        '
        'txtTag
        '
        Me.txtTag.Location = New System.Drawing.Point(229, 26)
        Me.txtTag.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtTag.MaxLength = 12
        Me.txtTag.Name = "txtTag"
        Me.txtTag.Size = New System.Drawing.Size(102, 27)
        Me.txtTag.TabIndex = 10
        '
        'ListAllTags
        '
        Me.ListAllTags.AllowDrop = True
        Me.ListAllTags.FormattingEnabled = True
        Me.ListAllTags.ItemHeight = 20
        Me.ListAllTags.Location = New System.Drawing.Point(6, 26)
        Me.ListAllTags.Name = "ListAllTags"
        Me.ListAllTags.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListAllTags.Size = New System.Drawing.Size(217, 244)
        Me.ListAllTags.TabIndex = 0
        '
        'cmdDeleteSelected
        '
        Me.cmdDeleteSelected.Location = New System.Drawing.Point(229, 210)
        Me.cmdDeleteSelected.Name = "cmdDeleteSelected"
        Me.cmdDeleteSelected.Size = New System.Drawing.Size(102, 60)
        Me.cmdDeleteSelected.TabIndex = 1
        Me.cmdDeleteSelected.Text = "Delete Selected"
        Me.cmdDeleteSelected.UseVisualStyleBackColor = True
        '
        'cmdAddUpdate
        '
        Me.cmdAddUpdate.Location = New System.Drawing.Point(244, 59)
        Me.cmdAddUpdate.Name = "cmdAddUpdate"
        Me.cmdAddUpdate.Size = New System.Drawing.Size(75, 29)
        Me.cmdAddUpdate.TabIndex = 1
        Me.cmdAddUpdate.Text = "Add"
        Me.cmdAddUpdate.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(414, 18)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(332, 32)
        Me.Label29.TabIndex = 11
        Me.Label29.Text = "This list shows all available project tags."
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(16, 18)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(300, 32)
        Me.Label28.TabIndex = 11
        Me.Label28.Text = "Tags in this list affect the output"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.chkOverrideMobi)
        Me.TabPage3.Controls.Add(Me.chkExportToMobi)
        Me.TabPage3.Controls.Add(Me.cmdMobiDefault)
        Me.TabPage3.Controls.Add(Me.Label27)
        Me.TabPage3.Controls.Add(Me.txtMobiPrefix)
        Me.TabPage3.Controls.Add(Me.txtMobiExclude)
        Me.TabPage3.Controls.Add(Me.txtMobiISBN)
        Me.TabPage3.Controls.Add(Me.Label23)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.lblIsbn)
        Me.TabPage3.Controls.Add(Me.txtMobiParam)
        Me.TabPage3.Location = New System.Drawing.Point(4, 29)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(818, 393)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Mobi (Calibre)"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'chkOverrideMobi
        '
        Me.chkOverrideMobi.AutoSize = True
        Me.chkOverrideMobi.Location = New System.Drawing.Point(284, 155)
        Me.chkOverrideMobi.Name = "chkOverrideMobi"
        Me.chkOverrideMobi.Size = New System.Drawing.Size(278, 24)
        Me.chkOverrideMobi.TabIndex = 24
        Me.chkOverrideMobi.Text = "Override MOBI commandline options:"
        Me.chkOverrideMobi.UseVisualStyleBackColor = True
        '
        'chkExportToMobi
        '
        Me.chkExportToMobi.AutoSize = True
        Me.chkExportToMobi.Checked = True
        Me.chkExportToMobi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExportToMobi.Location = New System.Drawing.Point(284, 11)
        Me.chkExportToMobi.Name = "chkExportToMobi"
        Me.chkExportToMobi.Size = New System.Drawing.Size(130, 24)
        Me.chkExportToMobi.TabIndex = 24
        Me.chkExportToMobi.Text = "Export to MOBI"
        Me.chkExportToMobi.UseVisualStyleBackColor = True
        '
        'cmdMobiDefault
        '
        Me.cmdMobiDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMobiDefault.Location = New System.Drawing.Point(704, 185)
        Me.cmdMobiDefault.Name = "cmdMobiDefault"
        Me.cmdMobiDefault.Size = New System.Drawing.Size(78, 35)
        Me.cmdMobiDefault.TabIndex = 23
        Me.cmdMobiDefault.Text = "Default"
        Me.ToolTip1.SetToolTip(Me.cmdMobiDefault, "Read in default settings")
        Me.cmdMobiDefault.UseVisualStyleBackColor = True
        Me.cmdMobiDefault.Visible = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(477, 110)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(117, 20)
        Me.Label27.TabIndex = 22
        Me.Label27.Text = "(Separate with ;)"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label27.Visible = False
        '
        'txtMobiPrefix
        '
        Me.txtMobiPrefix.Location = New System.Drawing.Point(284, 41)
        Me.txtMobiPrefix.Name = "txtMobiPrefix"
        Me.txtMobiPrefix.ReadOnly = True
        Me.txtMobiPrefix.Size = New System.Drawing.Size(169, 27)
        Me.txtMobiPrefix.TabIndex = 18
        Me.txtMobiPrefix.Text = "mobi_"
        Me.ToolTip1.SetToolTip(Me.txtMobiPrefix, "Variables with this prefix will only be used when exporting to MOBI")
        '
        'txtMobiExclude
        '
        Me.txtMobiExclude.Location = New System.Drawing.Point(284, 107)
        Me.txtMobiExclude.Name = "txtMobiExclude"
        Me.txtMobiExclude.Size = New System.Drawing.Size(169, 27)
        Me.txtMobiExclude.TabIndex = 18
        Me.txtMobiExclude.Text = "epub"
        Me.txtMobiExclude.Visible = False
        '
        'txtMobiISBN
        '
        Me.txtMobiISBN.Location = New System.Drawing.Point(284, 74)
        Me.txtMobiISBN.Name = "txtMobiISBN"
        Me.txtMobiISBN.Size = New System.Drawing.Size(169, 27)
        Me.txtMobiISBN.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.txtMobiISBN, "Leave blank if you don't have one")
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(26, 44)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(252, 20)
        Me.Label23.TabIndex = 17
        Me.Label23.Text = "Mobi variables prefix:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(30, 110)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(248, 20)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Exclude scenes with these tags:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label3.Visible = False
        '
        'lblIsbn
        '
        Me.lblIsbn.Location = New System.Drawing.Point(41, 77)
        Me.lblIsbn.Name = "lblIsbn"
        Me.lblIsbn.Size = New System.Drawing.Size(237, 20)
        Me.lblIsbn.TabIndex = 17
        Me.lblIsbn.Text = "Mobi specific ISBN:"
        Me.lblIsbn.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtMobiParam
        '
        Me.txtMobiParam.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMobiParam.Location = New System.Drawing.Point(284, 185)
        Me.txtMobiParam.Multiline = True
        Me.txtMobiParam.Name = "txtMobiParam"
        Me.txtMobiParam.Size = New System.Drawing.Size(403, 155)
        Me.txtMobiParam.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtMobiParam, "These are Calibre command line options. Don't change this unless you know what you" &
        "'re doing.")
        Me.txtMobiParam.Visible = False
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.TabControl2)
        Me.TabPage4.Controls.Add(Me.chkExportToEpub)
        Me.TabPage4.Controls.Add(Me.txtEpubExclude)
        Me.TabPage4.Controls.Add(Me.Label26)
        Me.TabPage4.Controls.Add(Me.Label25)
        Me.TabPage4.Controls.Add(Me.txtEpubPrefix)
        Me.TabPage4.Controls.Add(Me.Label24)
        Me.TabPage4.Controls.Add(Me.txtEpubISBN)
        Me.TabPage4.Controls.Add(Me.Label4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(818, 400)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Epub"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabControl2
        '
        Me.TabControl2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl2.Controls.Add(Me.TabPage7)
        Me.TabControl2.Controls.Add(Me.TabPage8)
        Me.TabControl2.Location = New System.Drawing.Point(14, 159)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(779, 209)
        Me.TabControl2.TabIndex = 26
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.cmdEpubDefault)
        Me.TabPage7.Controls.Add(Me.chkOverrideEpub)
        Me.TabPage7.Controls.Add(Me.txtEpubParam)
        Me.TabPage7.Location = New System.Drawing.Point(4, 29)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(771, 176)
        Me.TabPage7.TabIndex = 0
        Me.TabPage7.Text = "Calibre Only"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'cmdEpubDefault
        '
        Me.cmdEpubDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEpubDefault.Location = New System.Drawing.Point(685, 13)
        Me.cmdEpubDefault.Name = "cmdEpubDefault"
        Me.cmdEpubDefault.Size = New System.Drawing.Size(75, 35)
        Me.cmdEpubDefault.TabIndex = 24
        Me.cmdEpubDefault.Text = "Default"
        Me.ToolTip1.SetToolTip(Me.cmdEpubDefault, "Read default options")
        Me.cmdEpubDefault.UseVisualStyleBackColor = True
        Me.cmdEpubDefault.Visible = False
        '
        'chkOverrideEpub
        '
        Me.chkOverrideEpub.AutoSize = True
        Me.chkOverrideEpub.Location = New System.Drawing.Point(11, 13)
        Me.chkOverrideEpub.Name = "chkOverrideEpub"
        Me.chkOverrideEpub.Size = New System.Drawing.Size(276, 24)
        Me.chkOverrideEpub.TabIndex = 25
        Me.chkOverrideEpub.Text = "Override EPUB commandline options:"
        Me.chkOverrideEpub.UseVisualStyleBackColor = True
        '
        'txtEpubParam
        '
        Me.txtEpubParam.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEpubParam.Location = New System.Drawing.Point(290, 13)
        Me.txtEpubParam.Multiline = True
        Me.txtEpubParam.Name = "txtEpubParam"
        Me.txtEpubParam.Size = New System.Drawing.Size(381, 151)
        Me.txtEpubParam.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtEpubParam, "These are Calibre command line options. Don't change this unless you know what you" &
        "'re doing.")
        Me.txtEpubParam.Visible = False
        '
        'TabPage8
        '
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(771, 183)
        Me.TabPage8.TabIndex = 1
        Me.TabPage8.Text = "Direct Export Only"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'chkExportToEpub
        '
        Me.chkExportToEpub.AutoSize = True
        Me.chkExportToEpub.Checked = True
        Me.chkExportToEpub.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExportToEpub.Location = New System.Drawing.Point(285, 12)
        Me.chkExportToEpub.Name = "chkExportToEpub"
        Me.chkExportToEpub.Size = New System.Drawing.Size(128, 24)
        Me.chkExportToEpub.TabIndex = 25
        Me.chkExportToEpub.Text = "Export to EPUB"
        Me.chkExportToEpub.UseVisualStyleBackColor = True
        '
        'txtEpubExclude
        '
        Me.txtEpubExclude.Location = New System.Drawing.Point(285, 108)
        Me.txtEpubExclude.Name = "txtEpubExclude"
        Me.txtEpubExclude.Size = New System.Drawing.Size(169, 27)
        Me.txtEpubExclude.TabIndex = 22
        Me.txtEpubExclude.Text = "mobi"
        Me.txtEpubExclude.Visible = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(471, 111)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(117, 20)
        Me.Label26.TabIndex = 21
        Me.Label26.Text = "(Separate with ;)"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label26.Visible = False
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(12, 111)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(267, 20)
        Me.Label25.TabIndex = 21
        Me.Label25.Text = "Exclude scenes with these tags:"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label25.Visible = False
        '
        'txtEpubPrefix
        '
        Me.txtEpubPrefix.Location = New System.Drawing.Point(285, 42)
        Me.txtEpubPrefix.Name = "txtEpubPrefix"
        Me.txtEpubPrefix.ReadOnly = True
        Me.txtEpubPrefix.Size = New System.Drawing.Size(169, 27)
        Me.txtEpubPrefix.TabIndex = 18
        Me.txtEpubPrefix.Text = "epub_"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(29, 45)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(250, 20)
        Me.Label24.TabIndex = 17
        Me.Label24.Text = "Epub variables prefix:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtEpubISBN
        '
        Me.txtEpubISBN.Location = New System.Drawing.Point(285, 75)
        Me.txtEpubISBN.Name = "txtEpubISBN"
        Me.txtEpubISBN.Size = New System.Drawing.Size(169, 27)
        Me.txtEpubISBN.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.txtEpubISBN, "Leave blank if you don't have one")
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(44, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(235, 20)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Epub specific ISBN:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label21)
        Me.TabPage2.Controls.Add(Me.Label22)
        Me.TabPage2.Controls.Add(Me.Label20)
        Me.TabPage2.Controls.Add(Me.cmdCalibrePath)
        Me.TabPage2.Controls.Add(Me.txtCalibrePath)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 29)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(818, 393)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Calibre Path"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.Label21.Location = New System.Drawing.Point(207, 138)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(335, 17)
        Me.Label21.TabIndex = 3
        Me.Label21.Text = "You can download Calibre at https://calibre-ebook.com/"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(207, 175)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(244, 20)
        Me.Label22.TabIndex = 3
        Me.Label22.Text = "Calibre is free to download and use"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(207, 104)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(499, 20)
        Me.Label20.TabIndex = 3
        Me.Label20.Text = "yWriter runs Calibre's 'ebook-convert.exe' to generate epub and mobi files"
        '
        'cmdCalibrePath
        '
        Me.cmdCalibrePath.Location = New System.Drawing.Point(545, 52)
        Me.cmdCalibrePath.Name = "cmdCalibrePath"
        Me.cmdCalibrePath.Size = New System.Drawing.Size(75, 31)
        Me.cmdCalibrePath.TabIndex = 2
        Me.cmdCalibrePath.Text = ". . ."
        Me.cmdCalibrePath.UseVisualStyleBackColor = True
        '
        'txtCalibrePath
        '
        Me.txtCalibrePath.Location = New System.Drawing.Point(211, 56)
        Me.txtCalibrePath.Name = "txtCalibrePath"
        Me.txtCalibrePath.Size = New System.Drawing.Size(319, 27)
        Me.txtCalibrePath.TabIndex = 1
        Me.txtCalibrePath.Text = "C:\Program Files (x86)\Calibre2"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(40, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(109, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Path to Calibre:"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.chkRunEpubCheck)
        Me.TabPage6.Controls.Add(Me.cmdEpubCheckPath)
        Me.TabPage6.Controls.Add(Me.Label17)
        Me.TabPage6.Controls.Add(Me.txtEpubCheckPath)
        Me.TabPage6.Location = New System.Drawing.Point(4, 29)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(818, 393)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Epubchk path"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'chkRunEpubCheck
        '
        Me.chkRunEpubCheck.AutoSize = True
        Me.chkRunEpubCheck.Location = New System.Drawing.Point(190, 25)
        Me.chkRunEpubCheck.Name = "chkRunEpubCheck"
        Me.chkRunEpubCheck.Size = New System.Drawing.Size(279, 24)
        Me.chkRunEpubCheck.TabIndex = 4
        Me.chkRunEpubCheck.Text = "Run epubcheck after creating an epub"
        Me.chkRunEpubCheck.UseVisualStyleBackColor = True
        '
        'cmdEpubCheckPath
        '
        Me.cmdEpubCheckPath.Location = New System.Drawing.Point(682, 53)
        Me.cmdEpubCheckPath.Name = "cmdEpubCheckPath"
        Me.cmdEpubCheckPath.Size = New System.Drawing.Size(75, 31)
        Me.cmdEpubCheckPath.TabIndex = 2
        Me.cmdEpubCheckPath.Text = ". . ."
        Me.cmdEpubCheckPath.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(24, 58)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(150, 20)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Path to epubcheck.jar"
        '
        'txtEpubCheckPath
        '
        Me.txtEpubCheckPath.Location = New System.Drawing.Point(190, 55)
        Me.txtEpubCheckPath.Name = "txtEpubCheckPath"
        Me.txtEpubCheckPath.Size = New System.Drawing.Size(486, 27)
        Me.txtEpubCheckPath.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(108, 523)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 20)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Exporter Name:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtExportName
        '
        Me.txtExportName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtExportName.Location = New System.Drawing.Point(237, 520)
        Me.txtExportName.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtExportName.Name = "txtExportName"
        Me.txtExportName.Size = New System.Drawing.Size(193, 27)
        Me.txtExportName.TabIndex = 10
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cmdSave.Location = New System.Drawing.Point(490, 503)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(107, 54)
        Me.cmdSave.TabIndex = 8
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.cmdOk.Location = New System.Drawing.Point(659, 503)
        Me.cmdOk.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(174, 54)
        Me.cmdOk.TabIndex = 8
        Me.cmdOk.Text = "Save and Close"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'frmMobiEpub
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(850, 566)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtExportName)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmMobiEpub"
        Me.Text = "Export to Mobi and Epub via Calibre"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents TabControl1 As LibLorbetoControls.clsTabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents cmdCalibrePath As Button
    Friend WithEvents txtCalibrePath As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtMobiParam As TextBox
    Friend WithEvents txtEpubParam As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtExportName As TextBox
    Friend WithEvents cmdSave As Button
    Friend WithEvents cmdPickCover As Button
    Friend WithEvents txtBlurb As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents txtCoverFile As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtAuthor As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtTitle As TextBox
    Friend WithEvents dtPubDate As DateTimePicker
    Friend WithEvents txtSeriesNumber As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtSeriesName As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtMobiISBN As TextBox
    Friend WithEvents lblIsbn As Label
    Friend WithEvents txtEpubISBN As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtLanguage As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents txtPublisher As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txtTags As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents txtAuthorSort As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label19 As Label
    Friend WithEvents txtTitleSort As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents cmdAuthorToSort As Button
    Friend WithEvents cmdTitleToSort As Button
    Friend WithEvents txtMobiPrefix As TextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents txtEpubPrefix As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents cmdOk As Button
    Friend WithEvents txtMobiExclude As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtEpubExclude As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents cmdMobiDefault As Button
    Friend WithEvents cmdEpubDefault As Button
    Friend WithEvents chkExportToMobi As CheckBox
    Friend WithEvents chkExportToEpub As CheckBox
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents Label28 As Label
    Friend WithEvents cmdDeleteSelected As Button
    Friend WithEvents txtTag As TextBox
    Friend WithEvents cmdAddUpdate As Button
    Friend WithEvents ListAllTags As ListBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents ListActiveTags As ListBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label29 As Label
    Friend WithEvents chkOverrideMobi As CheckBox
    Friend WithEvents chkOverrideEpub As CheckBox
    Friend WithEvents chkRunEpubCheck As CheckBox
    Friend WithEvents cmdEpubCheckPath As Button
    Friend WithEvents txtEpubCheckPath As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents TabPage6 As TabPage
    Friend WithEvents TabControl2 As TabControl
    Friend WithEvents TabPage7 As TabPage
    Friend WithEvents TabPage8 As TabPage
End Class
