<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGutenbergCatalog
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents TimerFilter As System.Windows.Forms.Timer
	Public WithEvents cmdDownloadAndRead As System.Windows.Forms.Button
	Public WithEvents cmdDownload As System.Windows.Forms.Button
	Public WithEvents txtUrl As System.Windows.Forms.TextBox
	Public WithEvents cmdAmazon As System.Windows.Forms.Button
	Public WithEvents lblTitle As System.Windows.Forms.Label
	Public WithEvents _Label3_0 As System.Windows.Forms.Label
	Public WithEvents _Label3_3 As System.Windows.Forms.Label
	Public WithEvents lblFilename As System.Windows.Forms.Label
	Public WithEvents _Label3_1 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents txtDownloadPath As System.Windows.Forms.TextBox
	Public WithEvents cmdProxy As System.Windows.Forms.Button
	Public WithEvents txtDLSource As System.Windows.Forms.TextBox
	Public WithEvents txtCatalogURL As System.Windows.Forms.TextBox
	Public WithEvents txtSearch As System.Windows.Forms.TextBox
	Public WithEvents cmdRegenCatalogue As System.Windows.Forms.Button
	Public WithEvents cmdDefaults As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents clmBook As System.Windows.Forms.ColumnHeader
	Public WithEvents clmFilename As System.Windows.Forms.ColumnHeader
	Public WithEvents ListView1 As System.Windows.Forms.ListView
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdAmazon = New System.Windows.Forms.Button()
        Me.txtDLSource = New System.Windows.Forms.TextBox()
        Me.txtCatalogURL = New System.Windows.Forms.TextBox()
        Me.cmdRegenCatalogue = New System.Windows.Forms.Button()
        Me.cmdDLOzCat = New System.Windows.Forms.Button()
        Me.cmdDownloadRDF = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.cmdDownloadAndRead = New System.Windows.Forms.Button()
        Me.cmdDownload = New System.Windows.Forms.Button()
        Me.txtUrl = New System.Windows.Forms.TextBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me._Label3_0 = New System.Windows.Forms.Label()
        Me._Label3_3 = New System.Windows.Forms.Label()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me._Label3_1 = New System.Windows.Forms.Label()
        Me.txtDownloadPath = New System.Windows.Forms.TextBox()
        Me.cmdProxy = New System.Windows.Forms.Button()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.cmdDefaults = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TimerFilter = New System.Windows.Forms.Timer(Me.components)
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.clmBook = New System.Windows.Forms.ColumnHeader()
        Me.clmAuthor = New System.Windows.Forms.ColumnHeader()
        Me.clmTitle = New System.Windows.Forms.ColumnHeader()
        Me.clmFilename = New System.Windows.Forms.ColumnHeader()
        Me.clmID = New System.Windows.Forms.ColumnHeader()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblLSRExists = New System.Windows.Forms.Label()
        Me.lblGUTINDEXExists = New System.Windows.Forms.Label()
        Me.lblOZCATExists = New System.Windows.Forms.Label()
        Me.lblOZCATDate = New System.Windows.Forms.Label()
        Me.lblGUTINDEXDate = New System.Windows.Forms.Label()
        Me.lblLSRDate = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmdDLLSR = New System.Windows.Forms.Button()
        Me.cmdDLGUTINDEX = New System.Windows.Forms.Button()
        Me.cmdWEBGutIndex = New System.Windows.Forms.Button()
        Me.cmdWebOzCat = New System.Windows.Forms.Button()
        Me.cmdWebLSR = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblRDFDate = New System.Windows.Forms.Label()
        Me.cmdWebRDF = New System.Windows.Forms.Button()
        Me.lblRDFExists = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssStatus2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Frame1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdAmazon
        '
        Me.cmdAmazon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAmazon.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAmazon.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAmazon.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAmazon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAmazon.Location = New System.Drawing.Point(612, 22)
        Me.cmdAmazon.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdAmazon.Name = "cmdAmazon"
        Me.cmdAmazon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAmazon.Size = New System.Drawing.Size(36, 30)
        Me.cmdAmazon.TabIndex = 13
        Me.cmdAmazon.Text = "A"
        Me.ToolTip1.SetToolTip(Me.cmdAmazon, "Seek this book on Amazon.com")
        Me.cmdAmazon.UseVisualStyleBackColor = True
        '
        'txtDLSource
        '
        Me.txtDLSource.AcceptsReturn = True
        Me.txtDLSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDLSource.BackColor = System.Drawing.SystemColors.Window
        Me.txtDLSource.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDLSource.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDLSource.Location = New System.Drawing.Point(225, 57)
        Me.txtDLSource.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDLSource.MaxLength = 0
        Me.txtDLSource.Name = "txtDLSource"
        Me.txtDLSource.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDLSource.Size = New System.Drawing.Size(428, 25)
        Me.txtDLSource.TabIndex = 8
        Me.txtDLSource.Text = "-"
        Me.ToolTip1.SetToolTip(Me.txtDLSource, "You can specify a mirror of the Gutenberg site here")
        '
        'txtCatalogURL
        '
        Me.txtCatalogURL.AcceptsReturn = True
        Me.txtCatalogURL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCatalogURL.BackColor = System.Drawing.SystemColors.Window
        Me.txtCatalogURL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCatalogURL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCatalogURL.Location = New System.Drawing.Point(225, 16)
        Me.txtCatalogURL.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCatalogURL.MaxLength = 0
        Me.txtCatalogURL.Name = "txtCatalogURL"
        Me.txtCatalogURL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCatalogURL.Size = New System.Drawing.Size(428, 25)
        Me.txtCatalogURL.TabIndex = 7
        Me.txtCatalogURL.Text = "-"
        Me.ToolTip1.SetToolTip(Me.txtCatalogURL, "Don't include the actual name of the catalogue file.")
        '
        'cmdRegenCatalogue
        '
        Me.cmdRegenCatalogue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRegenCatalogue.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRegenCatalogue.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRegenCatalogue.Enabled = False
        Me.cmdRegenCatalogue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRegenCatalogue.Location = New System.Drawing.Point(681, 446)
        Me.cmdRegenCatalogue.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdRegenCatalogue.Name = "cmdRegenCatalogue"
        Me.cmdRegenCatalogue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRegenCatalogue.Size = New System.Drawing.Size(135, 70)
        Me.cmdRegenCatalogue.TabIndex = 3
        Me.cmdRegenCatalogue.Text = "Generate Catalogue"
        Me.ToolTip1.SetToolTip(Me.cmdRegenCatalogue, "Don't blame me if it looks strange, 'Catalog' is the US spelling ;-)")
        Me.cmdRegenCatalogue.UseVisualStyleBackColor = True
        '
        'cmdDLOzCat
        '
        Me.cmdDLOzCat.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdDLOzCat.AutoSize = True
        Me.cmdDLOzCat.Location = New System.Drawing.Point(520, 165)
        Me.cmdDLOzCat.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDLOzCat.Name = "cmdDLOzCat"
        Me.cmdDLOzCat.Size = New System.Drawing.Size(141, 40)
        Me.cmdDLOzCat.TabIndex = 32
        Me.cmdDLOzCat.Text = "Download"
        Me.ToolTip1.SetToolTip(Me.cmdDLOzCat, "WARNING - if you live outside Australia you're not allowed access to the PGOZ ca" &
        "talogue")
        Me.cmdDLOzCat.UseVisualStyleBackColor = True
        '
        'cmdDownloadRDF
        '
        Me.cmdDownloadRDF.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdDownloadRDF.AutoSize = True
        Me.cmdDownloadRDF.Location = New System.Drawing.Point(520, 219)
        Me.cmdDownloadRDF.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDownloadRDF.Name = "cmdDownloadRDF"
        Me.cmdDownloadRDF.Size = New System.Drawing.Size(141, 40)
        Me.cmdDownloadRDF.TabIndex = 39
        Me.cmdDownloadRDF.Text = "Download"
        Me.ToolTip1.SetToolTip(Me.cmdDownloadRDF, "WARNING - if you live outside Australia you're not allowed access to the PGOZ ca" &
        "talogue")
        Me.cmdDownloadRDF.UseVisualStyleBackColor = True
        Me.cmdDownloadRDF.Visible = False
        '
        'Frame1
        '
        Me.Frame1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.cmdDownloadAndRead)
        Me.Frame1.Controls.Add(Me.cmdDownload)
        Me.Frame1.Controls.Add(Me.txtUrl)
        Me.Frame1.Controls.Add(Me.cmdAmazon)
        Me.Frame1.Controls.Add(Me.lblTitle)
        Me.Frame1.Controls.Add(Me._Label3_0)
        Me.Frame1.Controls.Add(Me._Label3_3)
        Me.Frame1.Controls.Add(Me.lblFilename)
        Me.Frame1.Controls.Add(Me._Label3_1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(10, 411)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(816, 138)
        Me.Frame1.TabIndex = 12
        Me.Frame1.TabStop = False
        '
        'cmdDownloadAndRead
        '
        Me.cmdDownloadAndRead.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDownloadAndRead.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDownloadAndRead.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDownloadAndRead.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDownloadAndRead.Location = New System.Drawing.Point(684, 81)
        Me.cmdDownloadAndRead.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDownloadAndRead.Name = "cmdDownloadAndRead"
        Me.cmdDownloadAndRead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDownloadAndRead.Size = New System.Drawing.Size(128, 48)
        Me.cmdDownloadAndRead.TabIndex = 16
        Me.cmdDownloadAndRead.Text = "Read"
        Me.cmdDownloadAndRead.UseVisualStyleBackColor = True
        '
        'cmdDownload
        '
        Me.cmdDownload.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDownload.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDownload.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDownload.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDownload.Location = New System.Drawing.Point(684, 22)
        Me.cmdDownload.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDownload.Name = "cmdDownload"
        Me.cmdDownload.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDownload.Size = New System.Drawing.Size(128, 48)
        Me.cmdDownload.TabIndex = 15
        Me.cmdDownload.Text = "Download"
        Me.cmdDownload.UseVisualStyleBackColor = True
        '
        'txtUrl
        '
        Me.txtUrl.AcceptsReturn = True
        Me.txtUrl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUrl.BackColor = System.Drawing.SystemColors.Window
        Me.txtUrl.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUrl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUrl.Location = New System.Drawing.Point(144, 57)
        Me.txtUrl.Margin = New System.Windows.Forms.Padding(4)
        Me.txtUrl.MaxLength = 0
        Me.txtUrl.Name = "txtUrl"
        Me.txtUrl.ReadOnly = True
        Me.txtUrl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUrl.Size = New System.Drawing.Size(502, 25)
        Me.txtUrl.TabIndex = 14
        Me.txtUrl.Text = "-"
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.BackColor = System.Drawing.SystemColors.Window
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(144, 22)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(459, 30)
        Me.lblTitle.TabIndex = 21
        Me.lblTitle.Text = "-"
        '
        '_Label3_0
        '
        Me._Label3_0.BackColor = System.Drawing.Color.Transparent
        Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_0.Location = New System.Drawing.Point(54, 24)
        Me._Label3_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_0.Size = New System.Drawing.Size(81, 28)
        Me._Label3_0.TabIndex = 20
        Me._Label3_0.Text = "Title:"
        Me._Label3_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label3_3
        '
        Me._Label3_3.BackColor = System.Drawing.Color.Transparent
        Me._Label3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_3.Location = New System.Drawing.Point(54, 62)
        Me._Label3_3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label3_3.Name = "_Label3_3"
        Me._Label3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_3.Size = New System.Drawing.Size(81, 24)
        Me._Label3_3.TabIndex = 19
        Me._Label3_3.Text = "URL:"
        Me._Label3_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFilename
        '
        Me.lblFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFilename.BackColor = System.Drawing.SystemColors.Window
        Me.lblFilename.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFilename.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFilename.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFilename.Location = New System.Drawing.Point(144, 96)
        Me.lblFilename.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFilename.Size = New System.Drawing.Size(210, 28)
        Me.lblFilename.TabIndex = 18
        Me.lblFilename.Text = "-"
        '
        '_Label3_1
        '
        Me._Label3_1.BackColor = System.Drawing.Color.Transparent
        Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_1.Location = New System.Drawing.Point(16, 98)
        Me._Label3_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label3_1.Name = "_Label3_1"
        Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_1.Size = New System.Drawing.Size(118, 27)
        Me._Label3_1.TabIndex = 17
        Me._Label3_1.Text = "Filename:"
        Me._Label3_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDownloadPath
        '
        Me.txtDownloadPath.AcceptsReturn = True
        Me.txtDownloadPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDownloadPath.BackColor = System.Drawing.SystemColors.Window
        Me.txtDownloadPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDownloadPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDownloadPath.Location = New System.Drawing.Point(225, 98)
        Me.txtDownloadPath.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDownloadPath.MaxLength = 0
        Me.txtDownloadPath.Name = "txtDownloadPath"
        Me.txtDownloadPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDownloadPath.Size = New System.Drawing.Size(308, 25)
        Me.txtDownloadPath.TabIndex = 11
        '
        'cmdProxy
        '
        Me.cmdProxy.BackColor = System.Drawing.SystemColors.Control
        Me.cmdProxy.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdProxy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdProxy.Location = New System.Drawing.Point(36, 38)
        Me.cmdProxy.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdProxy.Name = "cmdProxy"
        Me.cmdProxy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdProxy.Size = New System.Drawing.Size(208, 70)
        Me.cmdProxy.TabIndex = 9
        Me.cmdProxy.Text = "Proxy Setup"
        Me.cmdProxy.UseVisualStyleBackColor = True
        '
        'txtSearch
        '
        Me.txtSearch.AcceptsReturn = True
        Me.txtSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearch.BackColor = System.Drawing.SystemColors.Window
        Me.txtSearch.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSearch.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSearch.Location = New System.Drawing.Point(123, 367)
        Me.txtSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSearch.MaxLength = 0
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSearch.Size = New System.Drawing.Size(642, 25)
        Me.txtSearch.TabIndex = 6
        '
        'cmdDefaults
        '
        Me.cmdDefaults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDefaults.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDefaults.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDefaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDefaults.Location = New System.Drawing.Point(544, 100)
        Me.cmdDefaults.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDefaults.Name = "cmdDefaults"
        Me.cmdDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDefaults.Size = New System.Drawing.Size(111, 34)
        Me.cmdDefaults.TabIndex = 2
        Me.cmdDefaults.Text = "Defaults"
        Me.cmdDefaults.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(38, 102)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(178, 28)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Save books to:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(48, 21)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(168, 27)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Catalogue URL:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(10, 62)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(206, 27)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Download Source:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TimerFilter
        '
        Me.TimerFilter.Interval = 500
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.BackColor = System.Drawing.SystemColors.Window
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clmBook, Me.clmAuthor, Me.clmTitle, Me.clmFilename, Me.clmID})
        Me.ListView1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(9, 9)
        Me.ListView1.Margin = New System.Windows.Forms.Padding(4)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(816, 347)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'clmBook
        '
        Me.clmBook.Text = "Book"
        Me.clmBook.Width = 263
        '
        'clmAuthor
        '
        Me.clmAuthor.Text = "Author"
        '
        'clmTitle
        '
        Me.clmTitle.Text = "Title"
        '
        'clmFilename
        '
        Me.clmFilename.Text = "Filename"
        Me.clmFilename.Width = 118
        '
        'clmID
        '
        Me.clmID.Text = "ID"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(12, 9)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(848, 616)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.cmdClear)
        Me.TabPage1.Controls.Add(Me.ListView1)
        Me.TabPage1.Controls.Add(Me.Frame1)
        Me.TabPage1.Controls.Add(Me.txtSearch)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 26)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Size = New System.Drawing.Size(840, 586)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Catalogue"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'cmdClear
        '
        Me.cmdClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClear.Location = New System.Drawing.Point(776, 367)
        Me.cmdClear.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(40, 34)
        Me.cmdClear.TabIndex = 13
        Me.cmdClear.Text = "X"
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(33, 369)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(81, 28)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Filter:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.TableLayoutPanel1)
        Me.TabPage2.Controls.Add(Me.Panel1)
        Me.TabPage2.Controls.Add(Me.cmdRegenCatalogue)
        Me.TabPage2.Location = New System.Drawing.Point(4, 26)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Size = New System.Drawing.Size(840, 586)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Download and Rebuild Catalogue"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label11.Location = New System.Drawing.Point(4, 4)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(832, 82)
        Me.Label11.TabIndex = 33
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 57.65766!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 42.34234!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 182.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 162.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 137.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblLSRExists, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblGUTINDEXExists, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblOZCATExists, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblOZCATDate, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblGUTINDEXDate, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblLSRDate, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdDLLSR, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdDLGUTINDEX, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdDLOzCat, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdWEBGutIndex, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdWebOzCat, 4, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdWebLSR, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label12, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRDFDate, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdDownloadRDF, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdWebRDF, 4, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRDFExists, 1, 4)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 90)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(810, 267)
        Me.TableLayoutPanel1.TabIndex = 32
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Location = New System.Drawing.Point(4, 53)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(181, 53)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "ls-R"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Location = New System.Drawing.Point(4, 159)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(181, 53)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "catalogue.txt"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Location = New System.Drawing.Point(4, 106)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(181, 53)
        Me.Label6.TabIndex = 31
        Me.Label6.Text = "GUTINDEX.ALL"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLSRExists
        '
        Me.lblLSRExists.AutoSize = True
        Me.lblLSRExists.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLSRExists.Location = New System.Drawing.Point(193, 53)
        Me.lblLSRExists.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLSRExists.Name = "lblLSRExists"
        Me.lblLSRExists.Size = New System.Drawing.Size(131, 53)
        Me.lblLSRExists.TabIndex = 31
        Me.lblLSRExists.Text = "NO"
        Me.lblLSRExists.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGUTINDEXExists
        '
        Me.lblGUTINDEXExists.AutoSize = True
        Me.lblGUTINDEXExists.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblGUTINDEXExists.Location = New System.Drawing.Point(193, 106)
        Me.lblGUTINDEXExists.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblGUTINDEXExists.Name = "lblGUTINDEXExists"
        Me.lblGUTINDEXExists.Size = New System.Drawing.Size(131, 53)
        Me.lblGUTINDEXExists.TabIndex = 31
        Me.lblGUTINDEXExists.Text = "NO"
        Me.lblGUTINDEXExists.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOZCATExists
        '
        Me.lblOZCATExists.AutoSize = True
        Me.lblOZCATExists.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOZCATExists.Location = New System.Drawing.Point(193, 159)
        Me.lblOZCATExists.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOZCATExists.Name = "lblOZCATExists"
        Me.lblOZCATExists.Size = New System.Drawing.Size(131, 53)
        Me.lblOZCATExists.TabIndex = 31
        Me.lblOZCATExists.Text = "NO"
        Me.lblOZCATExists.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOZCATDate
        '
        Me.lblOZCATDate.AutoSize = True
        Me.lblOZCATDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOZCATDate.Location = New System.Drawing.Point(332, 159)
        Me.lblOZCATDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOZCATDate.Name = "lblOZCATDate"
        Me.lblOZCATDate.Size = New System.Drawing.Size(174, 53)
        Me.lblOZCATDate.TabIndex = 31
        Me.lblOZCATDate.Text = "-"
        Me.lblOZCATDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGUTINDEXDate
        '
        Me.lblGUTINDEXDate.AutoSize = True
        Me.lblGUTINDEXDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblGUTINDEXDate.Location = New System.Drawing.Point(332, 106)
        Me.lblGUTINDEXDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblGUTINDEXDate.Name = "lblGUTINDEXDate"
        Me.lblGUTINDEXDate.Size = New System.Drawing.Size(174, 53)
        Me.lblGUTINDEXDate.TabIndex = 31
        Me.lblGUTINDEXDate.Text = "-"
        Me.lblGUTINDEXDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLSRDate
        '
        Me.lblLSRDate.AutoSize = True
        Me.lblLSRDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLSRDate.Location = New System.Drawing.Point(332, 53)
        Me.lblLSRDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLSRDate.Name = "lblLSRDate"
        Me.lblLSRDate.Size = New System.Drawing.Size(174, 53)
        Me.lblLSRDate.TabIndex = 31
        Me.lblLSRDate.Text = "-"
        Me.lblLSRDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Location = New System.Drawing.Point(4, 0)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(181, 53)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "File"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Location = New System.Drawing.Point(193, 0)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(131, 53)
        Me.Label9.TabIndex = 31
        Me.Label9.Text = "Present"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Location = New System.Drawing.Point(332, 0)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(174, 53)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "Date"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdDLLSR
        '
        Me.cmdDLLSR.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdDLLSR.AutoSize = True
        Me.cmdDLLSR.Location = New System.Drawing.Point(520, 57)
        Me.cmdDLLSR.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDLLSR.Name = "cmdDLLSR"
        Me.cmdDLLSR.Size = New System.Drawing.Size(141, 44)
        Me.cmdDLLSR.TabIndex = 32
        Me.cmdDLLSR.Text = "Download"
        Me.cmdDLLSR.UseVisualStyleBackColor = True
        '
        'cmdDLGUTINDEX
        '
        Me.cmdDLGUTINDEX.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdDLGUTINDEX.AutoSize = True
        Me.cmdDLGUTINDEX.Location = New System.Drawing.Point(520, 112)
        Me.cmdDLGUTINDEX.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDLGUTINDEX.Name = "cmdDLGUTINDEX"
        Me.cmdDLGUTINDEX.Size = New System.Drawing.Size(141, 40)
        Me.cmdDLGUTINDEX.TabIndex = 32
        Me.cmdDLGUTINDEX.Text = "Download"
        Me.cmdDLGUTINDEX.UseVisualStyleBackColor = True
        '
        'cmdWEBGutIndex
        '
        Me.cmdWEBGutIndex.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdWEBGutIndex.AutoSize = True
        Me.cmdWEBGutIndex.Location = New System.Drawing.Point(692, 110)
        Me.cmdWEBGutIndex.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdWEBGutIndex.Name = "cmdWEBGutIndex"
        Me.cmdWEBGutIndex.Size = New System.Drawing.Size(98, 44)
        Me.cmdWEBGutIndex.TabIndex = 34
        Me.cmdWEBGutIndex.Text = "Web"
        Me.cmdWEBGutIndex.UseVisualStyleBackColor = True
        '
        'cmdWebOzCat
        '
        Me.cmdWebOzCat.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdWebOzCat.AutoSize = True
        Me.cmdWebOzCat.Location = New System.Drawing.Point(692, 163)
        Me.cmdWebOzCat.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdWebOzCat.Name = "cmdWebOzCat"
        Me.cmdWebOzCat.Size = New System.Drawing.Size(98, 44)
        Me.cmdWebOzCat.TabIndex = 35
        Me.cmdWebOzCat.Text = "Web"
        Me.cmdWebOzCat.UseVisualStyleBackColor = True
        '
        'cmdWebLSR
        '
        Me.cmdWebLSR.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdWebLSR.AutoSize = True
        Me.cmdWebLSR.Location = New System.Drawing.Point(692, 57)
        Me.cmdWebLSR.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdWebLSR.Name = "cmdWebLSR"
        Me.cmdWebLSR.Size = New System.Drawing.Size(98, 44)
        Me.cmdWebLSR.TabIndex = 33
        Me.cmdWebLSR.Text = "Web"
        Me.cmdWebLSR.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Location = New System.Drawing.Point(4, 212)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(181, 55)
        Me.Label12.TabIndex = 36
        Me.Label12.Text = "catalog.rdf.zip"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label12.Visible = False
        '
        'lblRDFDate
        '
        Me.lblRDFDate.AutoSize = True
        Me.lblRDFDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRDFDate.Location = New System.Drawing.Point(332, 212)
        Me.lblRDFDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRDFDate.Name = "lblRDFDate"
        Me.lblRDFDate.Size = New System.Drawing.Size(174, 55)
        Me.lblRDFDate.TabIndex = 38
        Me.lblRDFDate.Text = "-"
        Me.lblRDFDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRDFDate.Visible = False
        '
        'cmdWebRDF
        '
        Me.cmdWebRDF.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdWebRDF.AutoSize = True
        Me.cmdWebRDF.Location = New System.Drawing.Point(692, 219)
        Me.cmdWebRDF.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdWebRDF.Name = "cmdWebRDF"
        Me.cmdWebRDF.Size = New System.Drawing.Size(98, 40)
        Me.cmdWebRDF.TabIndex = 40
        Me.cmdWebRDF.Text = "Web"
        Me.cmdWebRDF.UseVisualStyleBackColor = True
        Me.cmdWebRDF.Visible = False
        '
        'lblRDFExists
        '
        Me.lblRDFExists.AutoSize = True
        Me.lblRDFExists.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRDFExists.Location = New System.Drawing.Point(193, 212)
        Me.lblRDFExists.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRDFExists.Name = "lblRDFExists"
        Me.lblRDFExists.Size = New System.Drawing.Size(131, 55)
        Me.lblRDFExists.TabIndex = 41
        Me.lblRDFExists.Text = "NO"
        Me.lblRDFExists.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRDFExists.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.txtCatalogURL)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtDownloadPath)
        Me.Panel1.Controls.Add(Me.txtDLSource)
        Me.Panel1.Controls.Add(Me.cmdDefaults)
        Me.Panel1.Location = New System.Drawing.Point(6, 366)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(664, 150)
        Me.Panel1.TabIndex = 30
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.cmdProxy)
        Me.TabPage3.Location = New System.Drawing.Point(4, 26)
        Me.TabPage3.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage3.Size = New System.Drawing.Size(840, 586)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Internet Settings"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssStatus, Me.tssStatus2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 638)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 21, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(870, 30)
        Me.StatusStrip1.TabIndex = 25
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssStatus
        '
        Me.tssStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tssStatus.Name = "tssStatus"
        Me.tssStatus.Size = New System.Drawing.Size(26, 25)
        Me.tssStatus.Text = "   "
        '
        'tssStatus2
        '
        Me.tssStatus2.Name = "tssStatus2"
        Me.tssStatus2.Size = New System.Drawing.Size(22, 25)
        Me.tssStatus2.Text = "   "
        '
        'frmGutenbergCatalog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(870, 668)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.Location = New System.Drawing.Point(4, 24)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimumSize = New System.Drawing.Size(860, 680)
        Me.Name = "frmGutenbergCatalog"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Project Gutenberg"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblGUTINDEXExists As System.Windows.Forms.Label
    Friend WithEvents lblOZCATExists As System.Windows.Forms.Label
    Friend WithEvents lblOZCATDate As System.Windows.Forms.Label
    Friend WithEvents lblGUTINDEXDate As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmdDLGUTINDEX As System.Windows.Forms.Button
    Friend WithEvents cmdDLOzCat As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblLSRExists As System.Windows.Forms.Label
    Friend WithEvents lblLSRDate As System.Windows.Forms.Label
    Friend WithEvents cmdDLLSR As System.Windows.Forms.Button
    Friend WithEvents cmdWebLSR As System.Windows.Forms.Button
    Friend WithEvents cmdWEBGutIndex As System.Windows.Forms.Button
    Friend WithEvents cmdWebOzCat As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tssStatus2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label12 As Label
    Friend WithEvents lblRDFDate As Label
    Friend WithEvents cmdDownloadRDF As Button
    Friend WithEvents cmdWebRDF As Button
    Friend WithEvents lblRDFExists As Label
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents clmAuthor As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmTitle As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmID As ColumnHeader
End Class
