<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.tabMain = New System.Windows.Forms.TabControl
        Me.tbpPrimary = New System.Windows.Forms.TabPage
        Me.txtKoobSize = New System.Windows.Forms.TextBox
        Me.butPreview = New System.Windows.Forms.Button
        Me.gpbMeta = New System.Windows.Forms.GroupBox
        Me.lblDBVersion = New System.Windows.Forms.Label
        Me.lblCreatedby = New System.Windows.Forms.Label
        Me.lblLastUpdated = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtpPub = New System.Windows.Forms.DateTimePicker
        Me.txtAuthor = New System.Windows.Forms.TextBox
        Me.txtSubTitle = New System.Windows.Forms.TextBox
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.lblKoobsize = New System.Windows.Forms.Label
        Me.lblPubDate = New System.Windows.Forms.Label
        Me.lblAuthor = New System.Windows.Forms.Label
        Me.lblSubTitle = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.tbpParameters = New System.Windows.Forms.TabPage
        Me.gpbParamReview = New System.Windows.Forms.GroupBox
        Me.pnlPic = New System.Windows.Forms.Panel
        Me.picPreview = New System.Windows.Forms.PictureBox
        Me.ctxClearImage = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ClearImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.lblHeightWidth = New System.Windows.Forms.Label
        Me.txtBackText = New System.Windows.Forms.TextBox
        Me.butColor = New System.Windows.Forms.Button
        Me.butFont = New System.Windows.Forms.Button
        Me.txtMargins = New System.Windows.Forms.TextBox
        Me.cboYesNo = New System.Windows.Forms.ComboBox
        Me.tvwParameters = New System.Windows.Forms.TreeView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tbpChapters = New System.Windows.Forms.TabPage
        Me.butDeleteChap = New System.Windows.Forms.Button
        Me.butModifyChapter = New System.Windows.Forms.Button
        Me.butAddChap = New System.Windows.Forms.Button
        Me.gpbPages = New System.Windows.Forms.GroupBox
        Me.butDeletePage = New System.Windows.Forms.Button
        Me.butModifyPage = New System.Windows.Forms.Button
        Me.butAddPage = New System.Windows.Forms.Button
        Me.txtPageTitle = New System.Windows.Forms.TextBox
        Me.txtTags = New System.Windows.Forms.TextBox
        Me.lblTags = New System.Windows.Forms.Label
        Me.txtPageno = New System.Windows.Forms.TextBox
        Me.lblPageTitle = New System.Windows.Forms.Label
        Me.lblPageNo = New System.Windows.Forms.Label
        Me.txtChapterName = New System.Windows.Forms.TextBox
        Me.lblChapterName = New System.Windows.Forms.Label
        Me.txtChapterno = New System.Windows.Forms.TextBox
        Me.lblChapNo = New System.Windows.Forms.Label
        Me.tvwChapters = New System.Windows.Forms.TreeView
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.tvwMain = New System.Windows.Forms.TreeView
        Me.tlstpSaveEtc = New System.Windows.Forms.ToolStrip
        Me.butSave = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.butUnlock = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.butFinalize = New System.Windows.Forms.ToolStripButton
        Me.lblBigTitle = New System.Windows.Forms.Label
        Me.mnumain = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewKoobToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenKoobToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.KoobsDirectoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.rtbPreview = New Photon.Koob.MyRTB
        Me.rtbContent = New Photon.Koob.MyRTB
        Me.tabMain.SuspendLayout()
        Me.tbpPrimary.SuspendLayout()
        Me.gpbMeta.SuspendLayout()
        Me.tbpParameters.SuspendLayout()
        Me.gpbParamReview.SuspendLayout()
        Me.pnlPic.SuspendLayout()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctxClearImage.SuspendLayout()
        Me.tbpChapters.SuspendLayout()
        Me.gpbPages.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.tlstpSaveEtc.SuspendLayout()
        Me.mnumain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tabMain.Controls.Add(Me.tbpPrimary)
        Me.tabMain.Controls.Add(Me.tbpParameters)
        Me.tabMain.Controls.Add(Me.tbpChapters)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Enabled = False
        Me.tabMain.ImageList = Me.ImageList1
        Me.tabMain.Location = New System.Drawing.Point(0, 56)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(680, 421)
        Me.tabMain.TabIndex = 0
        '
        'tbpPrimary
        '
        Me.tbpPrimary.Controls.Add(Me.txtKoobSize)
        Me.tbpPrimary.Controls.Add(Me.butPreview)
        Me.tbpPrimary.Controls.Add(Me.gpbMeta)
        Me.tbpPrimary.Controls.Add(Me.Label1)
        Me.tbpPrimary.Controls.Add(Me.dtpPub)
        Me.tbpPrimary.Controls.Add(Me.txtAuthor)
        Me.tbpPrimary.Controls.Add(Me.txtSubTitle)
        Me.tbpPrimary.Controls.Add(Me.txtTitle)
        Me.tbpPrimary.Controls.Add(Me.lblKoobsize)
        Me.tbpPrimary.Controls.Add(Me.lblPubDate)
        Me.tbpPrimary.Controls.Add(Me.lblAuthor)
        Me.tbpPrimary.Controls.Add(Me.lblSubTitle)
        Me.tbpPrimary.Controls.Add(Me.lblTitle)
        Me.tbpPrimary.ImageIndex = 0
        Me.tbpPrimary.Location = New System.Drawing.Point(4, 26)
        Me.tbpPrimary.Name = "tbpPrimary"
        Me.tbpPrimary.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpPrimary.Size = New System.Drawing.Size(672, 391)
        Me.tbpPrimary.TabIndex = 0
        Me.tbpPrimary.Text = "Primary data"
        Me.tbpPrimary.UseVisualStyleBackColor = True
        '
        'txtKoobSize
        '
        Me.txtKoobSize.Location = New System.Drawing.Point(89, 175)
        Me.txtKoobSize.Name = "txtKoobSize"
        Me.txtKoobSize.Size = New System.Drawing.Size(177, 20)
        Me.txtKoobSize.TabIndex = 16
        Me.txtKoobSize.Text = "800,600"
        '
        'butPreview
        '
        Me.butPreview.Location = New System.Drawing.Point(23, 301)
        Me.butPreview.Name = "butPreview"
        Me.butPreview.Size = New System.Drawing.Size(75, 23)
        Me.butPreview.TabIndex = 15
        Me.butPreview.Text = "Previe&w"
        Me.butPreview.UseVisualStyleBackColor = True
        '
        'gpbMeta
        '
        Me.gpbMeta.Controls.Add(Me.lblDBVersion)
        Me.gpbMeta.Controls.Add(Me.lblCreatedby)
        Me.gpbMeta.Controls.Add(Me.lblLastUpdated)
        Me.gpbMeta.Location = New System.Drawing.Point(20, 201)
        Me.gpbMeta.Name = "gpbMeta"
        Me.gpbMeta.Size = New System.Drawing.Size(418, 94)
        Me.gpbMeta.TabIndex = 14
        Me.gpbMeta.TabStop = False
        '
        'lblDBVersion
        '
        Me.lblDBVersion.AutoSize = True
        Me.lblDBVersion.Location = New System.Drawing.Point(15, 66)
        Me.lblDBVersion.Name = "lblDBVersion"
        Me.lblDBVersion.Size = New System.Drawing.Size(87, 13)
        Me.lblDBVersion.TabIndex = 2
        Me.lblDBVersion.Text = "Koob DB version"
        '
        'lblCreatedby
        '
        Me.lblCreatedby.AutoSize = True
        Me.lblCreatedby.Location = New System.Drawing.Point(15, 43)
        Me.lblCreatedby.Name = "lblCreatedby"
        Me.lblCreatedby.Size = New System.Drawing.Size(55, 13)
        Me.lblCreatedby.TabIndex = 1
        Me.lblCreatedby.Text = "Createdby"
        '
        'lblLastUpdated
        '
        Me.lblLastUpdated.AutoSize = True
        Me.lblLastUpdated.Location = New System.Drawing.Point(15, 21)
        Me.lblLastUpdated.Name = "lblLastUpdated"
        Me.lblLastUpdated.Size = New System.Drawing.Size(63, 13)
        Me.lblLastUpdated.TabIndex = 0
        Me.lblLastUpdated.Text = "Updated on"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Info
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(272, 180)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Ex: 800,600 (Width,Height)"
        '
        'dtpPub
        '
        Me.dtpPub.CustomFormat = "dd-MMM-yyyy"
        Me.dtpPub.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPub.Location = New System.Drawing.Point(91, 142)
        Me.dtpPub.Name = "dtpPub"
        Me.dtpPub.Size = New System.Drawing.Size(175, 20)
        Me.dtpPub.TabIndex = 7
        '
        'txtAuthor
        '
        Me.txtAuthor.Location = New System.Drawing.Point(91, 111)
        Me.txtAuthor.Name = "txtAuthor"
        Me.txtAuthor.Size = New System.Drawing.Size(347, 20)
        Me.txtAuthor.TabIndex = 5
        '
        'txtSubTitle
        '
        Me.txtSubTitle.Location = New System.Drawing.Point(91, 75)
        Me.txtSubTitle.Name = "txtSubTitle"
        Me.txtSubTitle.Size = New System.Drawing.Size(347, 20)
        Me.txtSubTitle.TabIndex = 3
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(91, 44)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(347, 20)
        Me.txtTitle.TabIndex = 1
        '
        'lblKoobsize
        '
        Me.lblKoobsize.AutoSize = True
        Me.lblKoobsize.Location = New System.Drawing.Point(17, 180)
        Me.lblKoobsize.Name = "lblKoobsize"
        Me.lblKoobsize.Size = New System.Drawing.Size(53, 13)
        Me.lblKoobsize.TabIndex = 8
        Me.lblKoobsize.Text = "&Koob size"
        '
        'lblPubDate
        '
        Me.lblPubDate.AutoSize = True
        Me.lblPubDate.Location = New System.Drawing.Point(17, 146)
        Me.lblPubDate.Name = "lblPubDate"
        Me.lblPubDate.Size = New System.Drawing.Size(65, 13)
        Me.lblPubDate.TabIndex = 6
        Me.lblPubDate.Text = "&Publish date"
        '
        'lblAuthor
        '
        Me.lblAuthor.AutoSize = True
        Me.lblAuthor.Location = New System.Drawing.Point(17, 114)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.Size = New System.Drawing.Size(38, 13)
        Me.lblAuthor.TabIndex = 4
        Me.lblAuthor.Text = "&Author"
        '
        'lblSubTitle
        '
        Me.lblSubTitle.AutoSize = True
        Me.lblSubTitle.Location = New System.Drawing.Point(17, 78)
        Me.lblSubTitle.Name = "lblSubTitle"
        Me.lblSubTitle.Size = New System.Drawing.Size(42, 13)
        Me.lblSubTitle.TabIndex = 2
        Me.lblSubTitle.Text = "&Subtitle"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Location = New System.Drawing.Point(17, 46)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(27, 13)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "&Title"
        '
        'tbpParameters
        '
        Me.tbpParameters.Controls.Add(Me.gpbParamReview)
        Me.tbpParameters.Controls.Add(Me.tvwParameters)
        Me.tbpParameters.ImageIndex = 5
        Me.tbpParameters.Location = New System.Drawing.Point(4, 26)
        Me.tbpParameters.Name = "tbpParameters"
        Me.tbpParameters.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpParameters.Size = New System.Drawing.Size(672, 391)
        Me.tbpParameters.TabIndex = 1
        Me.tbpParameters.Text = "Parameters"
        Me.tbpParameters.UseVisualStyleBackColor = True
        '
        'gpbParamReview
        '
        Me.gpbParamReview.Controls.Add(Me.pnlPic)
        Me.gpbParamReview.Controls.Add(Me.txtBackText)
        Me.gpbParamReview.Controls.Add(Me.rtbPreview)
        Me.gpbParamReview.Controls.Add(Me.butColor)
        Me.gpbParamReview.Controls.Add(Me.butFont)
        Me.gpbParamReview.Controls.Add(Me.txtMargins)
        Me.gpbParamReview.Controls.Add(Me.cboYesNo)
        Me.gpbParamReview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gpbParamReview.Location = New System.Drawing.Point(205, 3)
        Me.gpbParamReview.Name = "gpbParamReview"
        Me.gpbParamReview.Size = New System.Drawing.Size(464, 385)
        Me.gpbParamReview.TabIndex = 0
        Me.gpbParamReview.TabStop = False
        Me.gpbParamReview.Text = "Previe&w"
        '
        'pnlPic
        '
        Me.pnlPic.AutoScroll = True
        Me.pnlPic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPic.Controls.Add(Me.picPreview)
        Me.pnlPic.Controls.Add(Me.lblHeightWidth)
        Me.pnlPic.Location = New System.Drawing.Point(31, 191)
        Me.pnlPic.Name = "pnlPic"
        Me.pnlPic.Size = New System.Drawing.Size(200, 100)
        Me.pnlPic.TabIndex = 5
        '
        'picPreview
        '
        Me.picPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picPreview.ContextMenuStrip = Me.ctxClearImage
        Me.picPreview.Location = New System.Drawing.Point(3, 22)
        Me.picPreview.Name = "picPreview"
        Me.picPreview.Size = New System.Drawing.Size(200, 77)
        Me.picPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPreview.TabIndex = 0
        Me.picPreview.TabStop = False
        '
        'ctxClearImage
        '
        Me.ctxClearImage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearImageToolStripMenuItem})
        Me.ctxClearImage.Name = "ctxClearImage"
        Me.ctxClearImage.Size = New System.Drawing.Size(133, 26)
        '
        'ClearImageToolStripMenuItem
        '
        Me.ClearImageToolStripMenuItem.Name = "ClearImageToolStripMenuItem"
        Me.ClearImageToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.ClearImageToolStripMenuItem.Text = "Clear Image"
        '
        'lblHeightWidth
        '
        Me.lblHeightWidth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHeightWidth.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHeightWidth.Location = New System.Drawing.Point(0, 0)
        Me.lblHeightWidth.Name = "lblHeightWidth"
        Me.lblHeightWidth.Size = New System.Drawing.Size(203, 23)
        Me.lblHeightWidth.TabIndex = 2
        Me.lblHeightWidth.Text = "HeightWidth"
        Me.lblHeightWidth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBackText
        '
        Me.txtBackText.Location = New System.Drawing.Point(246, 153)
        Me.txtBackText.Multiline = True
        Me.txtBackText.Name = "txtBackText"
        Me.txtBackText.Size = New System.Drawing.Size(100, 77)
        Me.txtBackText.TabIndex = 4
        Me.txtBackText.Visible = False
        '
        'butColor
        '
        Me.butColor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.butColor.Location = New System.Drawing.Point(6, 20)
        Me.butColor.Name = "butColor"
        Me.butColor.Size = New System.Drawing.Size(190, 43)
        Me.butColor.TabIndex = 1
        Me.butColor.UseVisualStyleBackColor = True
        Me.butColor.Visible = False
        '
        'butFont
        '
        Me.butFont.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.butFont.Location = New System.Drawing.Point(6, 18)
        Me.butFont.Name = "butFont"
        Me.butFont.Size = New System.Drawing.Size(382, 45)
        Me.butFont.TabIndex = 0
        Me.butFont.UseVisualStyleBackColor = True
        Me.butFont.Visible = False
        '
        'txtMargins
        '
        Me.txtMargins.Location = New System.Drawing.Point(6, 20)
        Me.txtMargins.Name = "txtMargins"
        Me.txtMargins.Size = New System.Drawing.Size(53, 20)
        Me.txtMargins.TabIndex = 3
        Me.txtMargins.Visible = False
        '
        'cboYesNo
        '
        Me.cboYesNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYesNo.FormattingEnabled = True
        Me.cboYesNo.Items.AddRange(New Object() {"Y", "N"})
        Me.cboYesNo.Location = New System.Drawing.Point(6, 19)
        Me.cboYesNo.Name = "cboYesNo"
        Me.cboYesNo.Size = New System.Drawing.Size(54, 21)
        Me.cboYesNo.TabIndex = 2
        Me.cboYesNo.Visible = False
        '
        'tvwParameters
        '
        Me.tvwParameters.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvwParameters.HideSelection = False
        Me.tvwParameters.ImageIndex = 0
        Me.tvwParameters.ImageList = Me.ImageList1
        Me.tvwParameters.Location = New System.Drawing.Point(3, 3)
        Me.tvwParameters.Name = "tvwParameters"
        Me.tvwParameters.SelectedImageIndex = 0
        Me.tvwParameters.Size = New System.Drawing.Size(202, 385)
        Me.tvwParameters.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "book.ico")
        Me.ImageList1.Images.SetKeyName(1, "subtitle.ico")
        Me.ImageList1.Images.SetKeyName(2, "author.ico")
        Me.ImageList1.Images.SetKeyName(3, "calendar.ico")
        Me.ImageList1.Images.SetKeyName(4, "size.ico")
        Me.ImageList1.Images.SetKeyName(5, "parameters.ico")
        Me.ImageList1.Images.SetKeyName(6, "chapters.ico")
        Me.ImageList1.Images.SetKeyName(7, "pages.ico")
        Me.ImageList1.Images.SetKeyName(8, "imagetype.ico")
        Me.ImageList1.Images.SetKeyName(9, "richtext.ico")
        Me.ImageList1.Images.SetKeyName(10, "yesno.ico")
        Me.ImageList1.Images.SetKeyName(11, "numeric.ico")
        Me.ImageList1.Images.SetKeyName(12, "page.ico")
        Me.ImageList1.Images.SetKeyName(13, "font.ico")
        Me.ImageList1.Images.SetKeyName(14, "color.ico")
        Me.ImageList1.Images.SetKeyName(15, "bigtext.ico")
        '
        'tbpChapters
        '
        Me.tbpChapters.Controls.Add(Me.butDeleteChap)
        Me.tbpChapters.Controls.Add(Me.butModifyChapter)
        Me.tbpChapters.Controls.Add(Me.butAddChap)
        Me.tbpChapters.Controls.Add(Me.gpbPages)
        Me.tbpChapters.Controls.Add(Me.txtChapterName)
        Me.tbpChapters.Controls.Add(Me.lblChapterName)
        Me.tbpChapters.Controls.Add(Me.txtChapterno)
        Me.tbpChapters.Controls.Add(Me.lblChapNo)
        Me.tbpChapters.Controls.Add(Me.tvwChapters)
        Me.tbpChapters.ImageIndex = 6
        Me.tbpChapters.Location = New System.Drawing.Point(4, 26)
        Me.tbpChapters.Name = "tbpChapters"
        Me.tbpChapters.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpChapters.Size = New System.Drawing.Size(672, 391)
        Me.tbpChapters.TabIndex = 2
        Me.tbpChapters.Text = "Chapters"
        Me.tbpChapters.UseVisualStyleBackColor = True
        '
        'butDeleteChap
        '
        Me.butDeleteChap.Enabled = False
        Me.butDeleteChap.Location = New System.Drawing.Point(518, 26)
        Me.butDeleteChap.Name = "butDeleteChap"
        Me.butDeleteChap.Size = New System.Drawing.Size(51, 23)
        Me.butDeleteChap.TabIndex = 7
        Me.butDeleteChap.Text = "Delete"
        Me.butDeleteChap.UseVisualStyleBackColor = True
        '
        'butModifyChapter
        '
        Me.butModifyChapter.Enabled = False
        Me.butModifyChapter.Location = New System.Drawing.Point(461, 26)
        Me.butModifyChapter.Name = "butModifyChapter"
        Me.butModifyChapter.Size = New System.Drawing.Size(51, 23)
        Me.butModifyChapter.TabIndex = 6
        Me.butModifyChapter.Text = "Modify"
        Me.butModifyChapter.UseVisualStyleBackColor = True
        '
        'butAddChap
        '
        Me.butAddChap.Location = New System.Drawing.Point(404, 26)
        Me.butAddChap.Name = "butAddChap"
        Me.butAddChap.Size = New System.Drawing.Size(51, 23)
        Me.butAddChap.TabIndex = 5
        Me.butAddChap.Text = "Add"
        Me.butAddChap.UseVisualStyleBackColor = True
        '
        'gpbPages
        '
        Me.gpbPages.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpbPages.Controls.Add(Me.butDeletePage)
        Me.gpbPages.Controls.Add(Me.butModifyPage)
        Me.gpbPages.Controls.Add(Me.butAddPage)
        Me.gpbPages.Controls.Add(Me.rtbContent)
        Me.gpbPages.Controls.Add(Me.txtPageTitle)
        Me.gpbPages.Controls.Add(Me.txtTags)
        Me.gpbPages.Controls.Add(Me.lblTags)
        Me.gpbPages.Controls.Add(Me.txtPageno)
        Me.gpbPages.Controls.Add(Me.lblPageTitle)
        Me.gpbPages.Controls.Add(Me.lblPageNo)
        Me.gpbPages.Location = New System.Drawing.Point(179, 55)
        Me.gpbPages.Name = "gpbPages"
        Me.gpbPages.Size = New System.Drawing.Size(490, 333)
        Me.gpbPages.TabIndex = 8
        Me.gpbPages.TabStop = False
        Me.gpbPages.Text = "PageContents"
        '
        'butDeletePage
        '
        Me.butDeletePage.Enabled = False
        Me.butDeletePage.Location = New System.Drawing.Point(120, 63)
        Me.butDeletePage.Name = "butDeletePage"
        Me.butDeletePage.Size = New System.Drawing.Size(51, 23)
        Me.butDeletePage.TabIndex = 8
        Me.butDeletePage.Text = "Delete"
        Me.butDeletePage.UseVisualStyleBackColor = True
        '
        'butModifyPage
        '
        Me.butModifyPage.Enabled = False
        Me.butModifyPage.Location = New System.Drawing.Point(63, 63)
        Me.butModifyPage.Name = "butModifyPage"
        Me.butModifyPage.Size = New System.Drawing.Size(51, 23)
        Me.butModifyPage.TabIndex = 7
        Me.butModifyPage.Text = "Modify"
        Me.butModifyPage.UseVisualStyleBackColor = True
        '
        'butAddPage
        '
        Me.butAddPage.Enabled = False
        Me.butAddPage.Location = New System.Drawing.Point(6, 63)
        Me.butAddPage.Name = "butAddPage"
        Me.butAddPage.Size = New System.Drawing.Size(51, 23)
        Me.butAddPage.TabIndex = 6
        Me.butAddPage.Text = "Add"
        Me.butAddPage.UseVisualStyleBackColor = True
        '
        'txtPageTitle
        '
        Me.txtPageTitle.Location = New System.Drawing.Point(57, 34)
        Me.txtPageTitle.Name = "txtPageTitle"
        Me.txtPageTitle.Size = New System.Drawing.Size(430, 20)
        Me.txtPageTitle.TabIndex = 5
        '
        'txtTags
        '
        Me.txtTags.Location = New System.Drawing.Point(208, 9)
        Me.txtTags.Name = "txtTags"
        Me.txtTags.Size = New System.Drawing.Size(276, 20)
        Me.txtTags.TabIndex = 3
        '
        'lblTags
        '
        Me.lblTags.AutoSize = True
        Me.lblTags.Location = New System.Drawing.Point(171, 12)
        Me.lblTags.Name = "lblTags"
        Me.lblTags.Size = New System.Drawing.Size(31, 13)
        Me.lblTags.TabIndex = 2
        Me.lblTags.Text = "&Tags"
        '
        'txtPageno
        '
        Me.txtPageno.Location = New System.Drawing.Point(97, 9)
        Me.txtPageno.Name = "txtPageno"
        Me.txtPageno.Size = New System.Drawing.Size(58, 20)
        Me.txtPageno.TabIndex = 1
        '
        'lblPageTitle
        '
        Me.lblPageTitle.AutoSize = True
        Me.lblPageTitle.Location = New System.Drawing.Point(3, 37)
        Me.lblPageTitle.Name = "lblPageTitle"
        Me.lblPageTitle.Size = New System.Drawing.Size(51, 13)
        Me.lblPageTitle.TabIndex = 4
        Me.lblPageTitle.Text = "Page tit&le"
        '
        'lblPageNo
        '
        Me.lblPageNo.AutoSize = True
        Me.lblPageNo.Location = New System.Drawing.Point(3, 12)
        Me.lblPageNo.Name = "lblPageNo"
        Me.lblPageNo.Size = New System.Drawing.Size(87, 13)
        Me.lblPageNo.TabIndex = 0
        Me.lblPageNo.Text = "Chapter &Page no"
        '
        'txtChapterName
        '
        Me.txtChapterName.Location = New System.Drawing.Point(261, 29)
        Me.txtChapterName.Name = "txtChapterName"
        Me.txtChapterName.Size = New System.Drawing.Size(137, 20)
        Me.txtChapterName.TabIndex = 4
        '
        'lblChapterName
        '
        Me.lblChapterName.AutoSize = True
        Me.lblChapterName.Location = New System.Drawing.Point(261, 13)
        Me.lblChapterName.Name = "lblChapterName"
        Me.lblChapterName.Size = New System.Drawing.Size(73, 13)
        Me.lblChapterName.TabIndex = 3
        Me.lblChapterName.Text = "Chapter n&ame"
        '
        'txtChapterno
        '
        Me.txtChapterno.Location = New System.Drawing.Point(182, 29)
        Me.txtChapterno.Name = "txtChapterno"
        Me.txtChapterno.Size = New System.Drawing.Size(73, 20)
        Me.txtChapterno.TabIndex = 2
        '
        'lblChapNo
        '
        Me.lblChapNo.AutoSize = True
        Me.lblChapNo.Location = New System.Drawing.Point(182, 13)
        Me.lblChapNo.Name = "lblChapNo"
        Me.lblChapNo.Size = New System.Drawing.Size(59, 13)
        Me.lblChapNo.TabIndex = 1
        Me.lblChapNo.Text = "Chapter &no"
        '
        'tvwChapters
        '
        Me.tvwChapters.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvwChapters.HideSelection = False
        Me.tvwChapters.ImageIndex = 0
        Me.tvwChapters.ImageList = Me.ImageList1
        Me.tvwChapters.Location = New System.Drawing.Point(3, 3)
        Me.tvwChapters.Name = "tvwChapters"
        Me.tvwChapters.SelectedImageIndex = 0
        Me.tvwChapters.Size = New System.Drawing.Size(170, 385)
        Me.tvwChapters.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 24)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tvwMain)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tabMain)
        Me.SplitContainer1.Panel2.Controls.Add(Me.tlstpSaveEtc)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblBigTitle)
        Me.SplitContainer1.Size = New System.Drawing.Size(853, 477)
        Me.SplitContainer1.SplitterDistance = 169
        Me.SplitContainer1.TabIndex = 1
        '
        'tvwMain
        '
        Me.tvwMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwMain.HideSelection = False
        Me.tvwMain.ImageIndex = 0
        Me.tvwMain.ImageList = Me.ImageList1
        Me.tvwMain.Location = New System.Drawing.Point(0, 0)
        Me.tvwMain.Name = "tvwMain"
        Me.tvwMain.SelectedImageIndex = 0
        Me.tvwMain.Size = New System.Drawing.Size(169, 477)
        Me.tvwMain.TabIndex = 0
        '
        'tlstpSaveEtc
        '
        Me.tlstpSaveEtc.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.butSave, Me.ToolStripSeparator1, Me.butUnlock, Me.ToolStripSeparator2, Me.butFinalize})
        Me.tlstpSaveEtc.Location = New System.Drawing.Point(0, 31)
        Me.tlstpSaveEtc.Name = "tlstpSaveEtc"
        Me.tlstpSaveEtc.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tlstpSaveEtc.Size = New System.Drawing.Size(680, 25)
        Me.tlstpSaveEtc.TabIndex = 1
        Me.tlstpSaveEtc.Text = "ToolStrip2"
        '
        'butSave
        '
        Me.butSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.butSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butSave.Enabled = False
        Me.butSave.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butSave.Image = CType(resources.GetObject("butSave.Image"), System.Drawing.Image)
        Me.butSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.butSave.Name = "butSave"
        Me.butSave.Size = New System.Drawing.Size(39, 22)
        Me.butSave.Text = "Save"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'butUnlock
        '
        Me.butUnlock.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butUnlock.Enabled = False
        Me.butUnlock.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butUnlock.Image = CType(resources.GetObject("butUnlock.Image"), System.Drawing.Image)
        Me.butUnlock.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.butUnlock.Name = "butUnlock"
        Me.butUnlock.Size = New System.Drawing.Size(49, 22)
        Me.butUnlock.Text = "Unlock"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'butFinalize
        '
        Me.butFinalize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butFinalize.Enabled = False
        Me.butFinalize.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butFinalize.Image = CType(resources.GetObject("butFinalize.Image"), System.Drawing.Image)
        Me.butFinalize.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.butFinalize.Name = "butFinalize"
        Me.butFinalize.Size = New System.Drawing.Size(53, 22)
        Me.butFinalize.Text = "Finalize"
        '
        'lblBigTitle
        '
        Me.lblBigTitle.BackColor = System.Drawing.Color.Navy
        Me.lblBigTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBigTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBigTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBigTitle.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblBigTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblBigTitle.Name = "lblBigTitle"
        Me.lblBigTitle.Size = New System.Drawing.Size(680, 31)
        Me.lblBigTitle.TabIndex = 1
        Me.lblBigTitle.Text = "Koob Title"
        Me.lblBigTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnumain
        '
        Me.mnumain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.mnumain.Location = New System.Drawing.Point(0, 0)
        Me.mnumain.Name = "mnumain"
        Me.mnumain.Size = New System.Drawing.Size(853, 24)
        Me.mnumain.TabIndex = 0
        Me.mnumain.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewKoobToolStripMenuItem, Me.OpenKoobToolStripMenuItem, Me.ToolStripMenuItem1, Me.KoobsDirectoryToolStripMenuItem, Me.ToolStripMenuItem2, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'NewKoobToolStripMenuItem
        '
        Me.NewKoobToolStripMenuItem.Name = "NewKoobToolStripMenuItem"
        Me.NewKoobToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.NewKoobToolStripMenuItem.Text = "&New koob"
        '
        'OpenKoobToolStripMenuItem
        '
        Me.OpenKoobToolStripMenuItem.Name = "OpenKoobToolStripMenuItem"
        Me.OpenKoobToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.OpenKoobToolStripMenuItem.Text = "&Open koob"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(149, 6)
        '
        'KoobsDirectoryToolStripMenuItem
        '
        Me.KoobsDirectoryToolStripMenuItem.Name = "KoobsDirectoryToolStripMenuItem"
        Me.KoobsDirectoryToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.KoobsDirectoryToolStripMenuItem.Text = "&Koobs directory"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(149, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpContentsToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'HelpContentsToolStripMenuItem
        '
        Me.HelpContentsToolStripMenuItem.Name = "HelpContentsToolStripMenuItem"
        Me.HelpContentsToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.HelpContentsToolStripMenuItem.Text = "&Help contents"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.AboutToolStripMenuItem.Text = "&About"
        '
        'rtbPreview
        '
        Me.rtbPreview.Location = New System.Drawing.Point(137, 83)
        Me.rtbPreview.Name = "rtbPreview"
        Me.rtbPreview.SelectionAlignment = Photon.Koob.TextAlign.Left
        Me.rtbPreview.Size = New System.Drawing.Size(176, 105)
        Me.rtbPreview.TabIndex = 3
        Me.rtbPreview.Text = ""
        Me.rtbPreview.Visible = False
        '
        'rtbContent
        '
        Me.rtbContent.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbContent.Location = New System.Drawing.Point(4, 92)
        Me.rtbContent.Name = "rtbContent"
        Me.rtbContent.SelectionAlignment = Photon.Koob.TextAlign.Left
        Me.rtbContent.Size = New System.Drawing.Size(480, 238)
        Me.rtbContent.TabIndex = 9
        Me.rtbContent.Text = ""
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(853, 501)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.mnumain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnumain
        Me.Name = "MainForm"
        Me.Text = "Koober - Koob Editor"
        Me.tabMain.ResumeLayout(False)
        Me.tbpPrimary.ResumeLayout(False)
        Me.tbpPrimary.PerformLayout()
        Me.gpbMeta.ResumeLayout(False)
        Me.gpbMeta.PerformLayout()
        Me.tbpParameters.ResumeLayout(False)
        Me.gpbParamReview.ResumeLayout(False)
        Me.gpbParamReview.PerformLayout()
        Me.pnlPic.ResumeLayout(False)
        Me.pnlPic.PerformLayout()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctxClearImage.ResumeLayout(False)
        Me.tbpChapters.ResumeLayout(False)
        Me.tbpChapters.PerformLayout()
        Me.gpbPages.ResumeLayout(False)
        Me.gpbPages.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.tlstpSaveEtc.ResumeLayout(False)
        Me.tlstpSaveEtc.PerformLayout()
        Me.mnumain.ResumeLayout(False)
        Me.mnumain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tbpPrimary As System.Windows.Forms.TabPage
    Friend WithEvents tbpParameters As System.Windows.Forms.TabPage
    Friend WithEvents tbpChapters As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents mnumain As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewKoobToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenKoobToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gpbParamReview As System.Windows.Forms.GroupBox
    Friend WithEvents rtbPreview As Photon.Koob.MyRTB
    Friend WithEvents picPreview As System.Windows.Forms.PictureBox
    Friend WithEvents tvwParameters As System.Windows.Forms.TreeView
    Friend WithEvents lblKoobsize As System.Windows.Forms.Label
    Friend WithEvents lblPubDate As System.Windows.Forms.Label
    Friend WithEvents lblAuthor As System.Windows.Forms.Label
    Friend WithEvents lblSubTitle As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents txtSubTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents dtpPub As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtAuthor As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tvwMain As System.Windows.Forms.TreeView
    Friend WithEvents lblBigTitle As System.Windows.Forms.Label
    Friend WithEvents cboYesNo As System.Windows.Forms.ComboBox
    Friend WithEvents txtMargins As System.Windows.Forms.TextBox
    Friend WithEvents lblCreatedby As System.Windows.Forms.Label
    Friend WithEvents lblLastUpdated As System.Windows.Forms.Label
    Friend WithEvents lblDBVersion As System.Windows.Forms.Label
    Friend WithEvents tlstpSaveEtc As System.Windows.Forms.ToolStrip
    Friend WithEvents butSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents KoobsDirectoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tvwChapters As System.Windows.Forms.TreeView
    Friend WithEvents lblChapNo As System.Windows.Forms.Label
    Friend WithEvents gpbPages As System.Windows.Forms.GroupBox
    Friend WithEvents rtbContent As Photon.Koob.MyRTB
    Friend WithEvents txtChapterName As System.Windows.Forms.TextBox
    Friend WithEvents lblChapterName As System.Windows.Forms.Label
    Friend WithEvents txtChapterno As System.Windows.Forms.TextBox
    Friend WithEvents butAddChap As System.Windows.Forms.Button
    Friend WithEvents txtPageno As System.Windows.Forms.TextBox
    Friend WithEvents lblPageNo As System.Windows.Forms.Label
    Friend WithEvents txtTags As System.Windows.Forms.TextBox
    Friend WithEvents lblTags As System.Windows.Forms.Label
    Friend WithEvents butDeleteChap As System.Windows.Forms.Button
    Friend WithEvents butDeletePage As System.Windows.Forms.Button
    Friend WithEvents butAddPage As System.Windows.Forms.Button
    Friend WithEvents txtPageTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblPageTitle As System.Windows.Forms.Label
    Friend WithEvents butModifyChapter As System.Windows.Forms.Button
    Friend WithEvents butModifyPage As System.Windows.Forms.Button
    Friend WithEvents butFont As System.Windows.Forms.Button
    Friend WithEvents butColor As System.Windows.Forms.Button
    Friend WithEvents lblHeightWidth As System.Windows.Forms.Label
    Friend WithEvents gpbMeta As System.Windows.Forms.GroupBox
    Friend WithEvents butPreview As System.Windows.Forms.Button
    Friend WithEvents txtBackText As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtKoobSize As System.Windows.Forms.TextBox
    Friend WithEvents butUnlock As System.Windows.Forms.ToolStripButton
    Friend WithEvents butFinalize As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxClearImage As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ClearImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlPic As System.Windows.Forms.Panel

End Class
