<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Reader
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
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("tex")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Reader))
        Me.lblLeftPageNo = New System.Windows.Forms.Label()
        Me.pnlRightBottom = New System.Windows.Forms.Panel()
        Me.lblRightPageNo = New System.Windows.Forms.Label()
        Me.pnlRightTop = New System.Windows.Forms.Panel()
        Me.lblChapterNoRight = New System.Windows.Forms.Label()
        Me.lblChapterNameRight = New System.Windows.Forms.Label()
        Me.pnlLeftTop = New System.Windows.Forms.Panel()
        Me.lblChapterNoLeft = New System.Windows.Forms.Label()
        Me.lblChapterNameLeft = New System.Windows.Forms.Label()
        Me.pnlBottomLeft = New System.Windows.Forms.Panel()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pnlRightStack = New System.Windows.Forms.Panel()
        Me.pnlLeftStack = New System.Windows.Forms.Panel()
        Me.rtbRight = New Photon.Koob.MyRTB()
        Me.rtbLeft = New Photon.Koob.MyRTB()
        Me.pnlMiddle = New System.Windows.Forms.Panel()
        Me.ctxBookmark = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BookmarkPageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblPageBookmark = New System.Windows.Forms.Label()
        Me.pnlAckTOC = New System.Windows.Forms.Panel()
        Me.lstToc = New System.Windows.Forms.ListView()
        Me.colHTOCPage = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colHTOCPageNo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.pnlTopRightAck = New System.Windows.Forms.Panel()
        Me.lblTableOfContents = New System.Windows.Forms.Label()
        Me.pnlTopLeftAck = New System.Windows.Forms.Panel()
        Me.pnlBottomRightAck = New System.Windows.Forms.Panel()
        Me.pnlBottomLeftAck = New System.Windows.Forms.Panel()
        Me.pnlMiddleAck = New System.Windows.Forms.Panel()
        Me.rtbAck = New Photon.Koob.MyRTB()
        Me.pnlRightStack2 = New System.Windows.Forms.Panel()
        Me.pnlLeftStack2 = New System.Windows.Forms.Panel()
        Me.pnlCover = New System.Windows.Forms.Panel()
        Me.lblBackCoverDetails = New System.Windows.Forms.Label()
        Me.lblPublished = New System.Windows.Forms.Label()
        Me.lblAuthor = New System.Windows.Forms.Label()
        Me.lblSubTitle = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlTopControls = New System.Windows.Forms.Panel()
        Me.lblExit = New Photon.Koob.MyButton()
        Me.lblMinimize = New Photon.Koob.MyButton()
        Me.butShowshelf = New Photon.Koob.MyButton()
        Me.lblBookmarks = New Photon.Koob.MyButton()
        Me.lblGoto = New Photon.Koob.MyButton()
        Me.lblIndex = New Photon.Koob.MyButton()
        Me.lblChapter = New Photon.Koob.MyButton()
        Me.lblAbout = New Photon.Koob.MyButton()
        Me.lblNext = New Photon.Koob.MyButton()
        Me.lblBack = New Photon.Koob.MyButton()
        Me.pnlShelf = New System.Windows.Forms.Panel()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlShelfBottom = New System.Windows.Forms.Panel()
        Me.butClosethis = New System.Windows.Forms.Button()
        Me.butKoobDir = New System.Windows.Forms.Button()
        Me.pnlBackGroundContainer = New System.Windows.Forms.Panel()
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.pnlRight = New System.Windows.Forms.Panel()
        Me.pnlRightBottom.SuspendLayout()
        Me.pnlRightTop.SuspendLayout()
        Me.pnlLeftTop.SuspendLayout()
        Me.pnlBottomLeft.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.pnlMiddle.SuspendLayout()
        Me.ctxBookmark.SuspendLayout()
        Me.pnlAckTOC.SuspendLayout()
        Me.pnlTopRightAck.SuspendLayout()
        Me.pnlCover.SuspendLayout()
        Me.pnlTopControls.SuspendLayout()
        Me.pnlShelf.SuspendLayout()
        Me.pnlShelfBottom.SuspendLayout()
        Me.pnlBackGroundContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLeftPageNo
        '
        Me.lblLeftPageNo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLeftPageNo.AutoSize = True
        Me.lblLeftPageNo.Location = New System.Drawing.Point(146, 9)
        Me.lblLeftPageNo.Name = "lblLeftPageNo"
        Me.lblLeftPageNo.Size = New System.Drawing.Size(46, 13)
        Me.lblLeftPageNo.TabIndex = 0
        Me.lblLeftPageNo.Text = "PageNo"
        Me.lblLeftPageNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlRightBottom
        '
        Me.pnlRightBottom.BackColor = System.Drawing.SystemColors.Window
        Me.pnlRightBottom.Controls.Add(Me.lblRightPageNo)
        Me.pnlRightBottom.Location = New System.Drawing.Point(474, 442)
        Me.pnlRightBottom.Name = "pnlRightBottom"
        Me.pnlRightBottom.Size = New System.Drawing.Size(390, 60)
        Me.pnlRightBottom.TabIndex = 6
        '
        'lblRightPageNo
        '
        Me.lblRightPageNo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRightPageNo.AutoSize = True
        Me.lblRightPageNo.Location = New System.Drawing.Point(121, 9)
        Me.lblRightPageNo.Name = "lblRightPageNo"
        Me.lblRightPageNo.Size = New System.Drawing.Size(46, 13)
        Me.lblRightPageNo.TabIndex = 0
        Me.lblRightPageNo.Text = "PageNo"
        Me.lblRightPageNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlRightTop
        '
        Me.pnlRightTop.BackColor = System.Drawing.SystemColors.Window
        Me.pnlRightTop.Controls.Add(Me.lblChapterNoRight)
        Me.pnlRightTop.Controls.Add(Me.lblChapterNameRight)
        Me.pnlRightTop.Location = New System.Drawing.Point(474, 10)
        Me.pnlRightTop.Name = "pnlRightTop"
        Me.pnlRightTop.Size = New System.Drawing.Size(250, 40)
        Me.pnlRightTop.TabIndex = 5
        '
        'lblChapterNoRight
        '
        Me.lblChapterNoRight.AutoSize = True
        Me.lblChapterNoRight.Location = New System.Drawing.Point(4, 15)
        Me.lblChapterNoRight.Name = "lblChapterNoRight"
        Me.lblChapterNoRight.Size = New System.Drawing.Size(39, 13)
        Me.lblChapterNoRight.TabIndex = 2
        Me.lblChapterNoRight.Text = "Chap#"
        '
        'lblChapterNameRight
        '
        Me.lblChapterNameRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblChapterNameRight.AutoSize = True
        Me.lblChapterNameRight.Location = New System.Drawing.Point(174, 14)
        Me.lblChapterNameRight.Name = "lblChapterNameRight"
        Me.lblChapterNameRight.Size = New System.Drawing.Size(73, 13)
        Me.lblChapterNameRight.TabIndex = 0
        Me.lblChapterNameRight.Text = "Chapter name"
        '
        'pnlLeftTop
        '
        Me.pnlLeftTop.BackColor = System.Drawing.SystemColors.Window
        Me.pnlLeftTop.Controls.Add(Me.lblChapterNoLeft)
        Me.pnlLeftTop.Controls.Add(Me.lblChapterNameLeft)
        Me.pnlLeftTop.Location = New System.Drawing.Point(58, 3)
        Me.pnlLeftTop.Name = "pnlLeftTop"
        Me.pnlLeftTop.Size = New System.Drawing.Size(315, 40)
        Me.pnlLeftTop.TabIndex = 4
        '
        'lblChapterNoLeft
        '
        Me.lblChapterNoLeft.AutoSize = True
        Me.lblChapterNoLeft.Location = New System.Drawing.Point(3, 16)
        Me.lblChapterNoLeft.Name = "lblChapterNoLeft"
        Me.lblChapterNoLeft.Size = New System.Drawing.Size(39, 13)
        Me.lblChapterNoLeft.TabIndex = 1
        Me.lblChapterNoLeft.Text = "Chap#"
        '
        'lblChapterNameLeft
        '
        Me.lblChapterNameLeft.AutoSize = True
        Me.lblChapterNameLeft.Location = New System.Drawing.Point(239, 16)
        Me.lblChapterNameLeft.Name = "lblChapterNameLeft"
        Me.lblChapterNameLeft.Size = New System.Drawing.Size(73, 13)
        Me.lblChapterNameLeft.TabIndex = 0
        Me.lblChapterNameLeft.Text = "Chapter name"
        '
        'pnlBottomLeft
        '
        Me.pnlBottomLeft.BackColor = System.Drawing.SystemColors.Window
        Me.pnlBottomLeft.Controls.Add(Me.lblLeftPageNo)
        Me.pnlBottomLeft.Location = New System.Drawing.Point(46, 442)
        Me.pnlBottomLeft.Name = "pnlBottomLeft"
        Me.pnlBottomLeft.Size = New System.Drawing.Size(390, 60)
        Me.pnlBottomLeft.TabIndex = 3
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.pnlRightStack)
        Me.pnlMain.Controls.Add(Me.pnlLeftStack)
        Me.pnlMain.Controls.Add(Me.rtbRight)
        Me.pnlMain.Controls.Add(Me.pnlRightBottom)
        Me.pnlMain.Controls.Add(Me.rtbLeft)
        Me.pnlMain.Controls.Add(Me.pnlRightTop)
        Me.pnlMain.Controls.Add(Me.pnlLeftTop)
        Me.pnlMain.Controls.Add(Me.pnlBottomLeft)
        Me.pnlMain.Controls.Add(Me.pnlMiddle)
        Me.pnlMain.Location = New System.Drawing.Point(138, 117)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(295, 218)
        Me.pnlMain.TabIndex = 1
        '
        'pnlRightStack
        '
        Me.pnlRightStack.BackColor = System.Drawing.SystemColors.Window
        Me.pnlRightStack.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRightStack.Location = New System.Drawing.Point(289, 0)
        Me.pnlRightStack.Name = "pnlRightStack"
        Me.pnlRightStack.Size = New System.Drawing.Size(6, 218)
        Me.pnlRightStack.TabIndex = 18
        '
        'pnlLeftStack
        '
        Me.pnlLeftStack.BackColor = System.Drawing.SystemColors.Window
        Me.pnlLeftStack.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeftStack.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeftStack.Name = "pnlLeftStack"
        Me.pnlLeftStack.Size = New System.Drawing.Size(6, 218)
        Me.pnlLeftStack.TabIndex = 16
        '
        'rtbRight
        '
        Me.rtbRight.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbRight.Location = New System.Drawing.Point(435, 56)
        Me.rtbRight.Name = "rtbRight"
        Me.rtbRight.ReadOnly = True
        Me.rtbRight.SelectionAlignment = TextAlign.Justify
        Me.rtbRight.Size = New System.Drawing.Size(196, 326)
        Me.rtbRight.TabIndex = 8
        Me.rtbRight.Text = ""
        '
        'rtbLeft
        '
        Me.rtbLeft.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbLeft.Location = New System.Drawing.Point(58, 56)
        Me.rtbLeft.Name = "rtbLeft"
        Me.rtbLeft.ReadOnly = True
        Me.rtbLeft.SelectionAlignment = TextAlign.Justify
        Me.rtbLeft.Size = New System.Drawing.Size(298, 215)
        Me.rtbLeft.TabIndex = 7
        Me.rtbLeft.Text = ""
        '
        'pnlMiddle
        '
        Me.pnlMiddle.BackColor = System.Drawing.SystemColors.Window
        Me.pnlMiddle.ContextMenuStrip = Me.ctxBookmark
        Me.pnlMiddle.Controls.Add(Me.lblPageBookmark)
        Me.pnlMiddle.Location = New System.Drawing.Point(379, 3)
        Me.pnlMiddle.Name = "pnlMiddle"
        Me.pnlMiddle.Size = New System.Drawing.Size(50, 501)
        Me.pnlMiddle.TabIndex = 2
        '
        'ctxBookmark
        '
        Me.ctxBookmark.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BookmarkPageToolStripMenuItem})
        Me.ctxBookmark.Name = "ctxBookmark"
        Me.ctxBookmark.Size = New System.Drawing.Size(148, 26)
        '
        'BookmarkPageToolStripMenuItem
        '
        Me.BookmarkPageToolStripMenuItem.Name = "BookmarkPageToolStripMenuItem"
        Me.BookmarkPageToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.BookmarkPageToolStripMenuItem.Text = "Bookmark page"
        '
        'lblPageBookmark
        '
        Me.lblPageBookmark.BackColor = System.Drawing.Color.Transparent
        Me.lblPageBookmark.ContextMenuStrip = Me.ctxBookmark
        Me.lblPageBookmark.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblPageBookmark.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblPageBookmark.Location = New System.Drawing.Point(0, 0)
        Me.lblPageBookmark.Name = "lblPageBookmark"
        Me.lblPageBookmark.Size = New System.Drawing.Size(50, 24)
        Me.lblPageBookmark.TabIndex = 0
        Me.lblPageBookmark.Visible = False
        '
        'pnlAckTOC
        '
        Me.pnlAckTOC.Controls.Add(Me.lstToc)
        Me.pnlAckTOC.Controls.Add(Me.pnlTopRightAck)
        Me.pnlAckTOC.Controls.Add(Me.pnlTopLeftAck)
        Me.pnlAckTOC.Controls.Add(Me.pnlBottomRightAck)
        Me.pnlAckTOC.Controls.Add(Me.pnlBottomLeftAck)
        Me.pnlAckTOC.Controls.Add(Me.pnlMiddleAck)
        Me.pnlAckTOC.Controls.Add(Me.rtbAck)
        Me.pnlAckTOC.Controls.Add(Me.pnlRightStack2)
        Me.pnlAckTOC.Controls.Add(Me.pnlLeftStack2)
        Me.pnlAckTOC.Location = New System.Drawing.Point(61, 128)
        Me.pnlAckTOC.Name = "pnlAckTOC"
        Me.pnlAckTOC.Size = New System.Drawing.Size(71, 101)
        Me.pnlAckTOC.TabIndex = 19
        '
        'lstToc
        '
        Me.lstToc.BackColor = System.Drawing.SystemColors.WindowFrame
        Me.lstToc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstToc.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colHTOCPage, Me.colHTOCPageNo})
        Me.lstToc.FullRowSelect = True
        Me.lstToc.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstToc.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1})
        Me.lstToc.Location = New System.Drawing.Point(166, 114)
        Me.lstToc.Name = "lstToc"
        Me.lstToc.Size = New System.Drawing.Size(31, 29)
        Me.lstToc.TabIndex = 27
        Me.lstToc.UseCompatibleStateImageBehavior = False
        Me.lstToc.View = System.Windows.Forms.View.Details
        '
        'colHTOCPage
        '
        Me.colHTOCPage.Width = 250
        '
        'colHTOCPageNo
        '
        Me.colHTOCPageNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnlTopRightAck
        '
        Me.pnlTopRightAck.BackColor = System.Drawing.SystemColors.Window
        Me.pnlTopRightAck.Controls.Add(Me.lblTableOfContents)
        Me.pnlTopRightAck.Location = New System.Drawing.Point(131, 149)
        Me.pnlTopRightAck.Name = "pnlTopRightAck"
        Me.pnlTopRightAck.Size = New System.Drawing.Size(100, 40)
        Me.pnlTopRightAck.TabIndex = 26
        '
        'lblTableOfContents
        '
        Me.lblTableOfContents.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTableOfContents.AutoSize = True
        Me.lblTableOfContents.Location = New System.Drawing.Point(14, 9)
        Me.lblTableOfContents.Name = "lblTableOfContents"
        Me.lblTableOfContents.Size = New System.Drawing.Size(91, 13)
        Me.lblTableOfContents.TabIndex = 1
        Me.lblTableOfContents.Text = "Table of Contents"
        '
        'pnlTopLeftAck
        '
        Me.pnlTopLeftAck.BackColor = System.Drawing.SystemColors.Window
        Me.pnlTopLeftAck.Location = New System.Drawing.Point(12, 78)
        Me.pnlTopLeftAck.Name = "pnlTopLeftAck"
        Me.pnlTopLeftAck.Size = New System.Drawing.Size(100, 40)
        Me.pnlTopLeftAck.TabIndex = 25
        '
        'pnlBottomRightAck
        '
        Me.pnlBottomRightAck.BackColor = System.Drawing.SystemColors.Window
        Me.pnlBottomRightAck.Location = New System.Drawing.Point(50, 113)
        Me.pnlBottomRightAck.Name = "pnlBottomRightAck"
        Me.pnlBottomRightAck.Size = New System.Drawing.Size(100, 40)
        Me.pnlBottomRightAck.TabIndex = 24
        '
        'pnlBottomLeftAck
        '
        Me.pnlBottomLeftAck.BackColor = System.Drawing.SystemColors.Window
        Me.pnlBottomLeftAck.Location = New System.Drawing.Point(22, 149)
        Me.pnlBottomLeftAck.Name = "pnlBottomLeftAck"
        Me.pnlBottomLeftAck.Size = New System.Drawing.Size(100, 40)
        Me.pnlBottomLeftAck.TabIndex = 23
        '
        'pnlMiddleAck
        '
        Me.pnlMiddleAck.BackColor = System.Drawing.SystemColors.Window
        Me.pnlMiddleAck.Location = New System.Drawing.Point(75, -134)
        Me.pnlMiddleAck.Name = "pnlMiddleAck"
        Me.pnlMiddleAck.Size = New System.Drawing.Size(50, 501)
        Me.pnlMiddleAck.TabIndex = 22
        '
        'rtbAck
        '
        Me.rtbAck.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbAck.Location = New System.Drawing.Point(12, 86)
        Me.rtbAck.Name = "rtbAck"
        Me.rtbAck.ReadOnly = True
        Me.rtbAck.SelectionAlignment = TextAlign.Left
        Me.rtbAck.Size = New System.Drawing.Size(100, 96)
        Me.rtbAck.TabIndex = 20
        Me.rtbAck.Text = ""
        '
        'pnlRightStack2
        '
        Me.pnlRightStack2.BackColor = System.Drawing.SystemColors.Window
        Me.pnlRightStack2.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRightStack2.Location = New System.Drawing.Point(65, 0)
        Me.pnlRightStack2.Name = "pnlRightStack2"
        Me.pnlRightStack2.Size = New System.Drawing.Size(6, 101)
        Me.pnlRightStack2.TabIndex = 19
        '
        'pnlLeftStack2
        '
        Me.pnlLeftStack2.BackColor = System.Drawing.SystemColors.Window
        Me.pnlLeftStack2.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeftStack2.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeftStack2.Name = "pnlLeftStack2"
        Me.pnlLeftStack2.Size = New System.Drawing.Size(6, 101)
        Me.pnlLeftStack2.TabIndex = 18
        '
        'pnlCover
        '
        Me.pnlCover.BackColor = System.Drawing.Color.Transparent
        Me.pnlCover.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pnlCover.Controls.Add(Me.lblBackCoverDetails)
        Me.pnlCover.Controls.Add(Me.lblPublished)
        Me.pnlCover.Controls.Add(Me.lblAuthor)
        Me.pnlCover.Controls.Add(Me.lblSubTitle)
        Me.pnlCover.Controls.Add(Me.lblTitle)
        Me.pnlCover.Location = New System.Drawing.Point(144, 14)
        Me.pnlCover.Name = "pnlCover"
        Me.pnlCover.Size = New System.Drawing.Size(42, 71)
        Me.pnlCover.TabIndex = 10
        '
        'lblBackCoverDetails
        '
        Me.lblBackCoverDetails.Location = New System.Drawing.Point(28, 224)
        Me.lblBackCoverDetails.Name = "lblBackCoverDetails"
        Me.lblBackCoverDetails.Size = New System.Drawing.Size(283, 91)
        Me.lblBackCoverDetails.TabIndex = 1
        Me.lblBackCoverDetails.Text = "Back cover details"
        Me.lblBackCoverDetails.Visible = False
        '
        'lblPublished
        '
        Me.lblPublished.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPublished.AutoSize = True
        Me.lblPublished.BackColor = System.Drawing.Color.Transparent
        Me.lblPublished.Font = New System.Drawing.Font("Times New Roman", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPublished.Location = New System.Drawing.Point(-462, 175)
        Me.lblPublished.Name = "lblPublished"
        Me.lblPublished.Size = New System.Drawing.Size(64, 14)
        Me.lblPublished.TabIndex = 0
        Me.lblPublished.Text = "PublishDate"
        Me.lblPublished.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPublished.Visible = False
        '
        'lblAuthor
        '
        Me.lblAuthor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAuthor.AutoSize = True
        Me.lblAuthor.BackColor = System.Drawing.Color.Transparent
        Me.lblAuthor.Location = New System.Drawing.Point(-224, 264)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.Size = New System.Drawing.Size(38, 13)
        Me.lblAuthor.TabIndex = 0
        Me.lblAuthor.Text = "Author"
        Me.lblAuthor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAuthor.Visible = False
        '
        'lblSubTitle
        '
        Me.lblSubTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSubTitle.AutoSize = True
        Me.lblSubTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblSubTitle.Location = New System.Drawing.Point(-207, 52)
        Me.lblSubTitle.Name = "lblSubTitle"
        Me.lblSubTitle.Size = New System.Drawing.Size(42, 13)
        Me.lblSubTitle.TabIndex = 0
        Me.lblSubTitle.Text = "Subtitle"
        Me.lblSubTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSubTitle.Visible = False
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Location = New System.Drawing.Point(-235, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(27, 13)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Title"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTitle.Visible = False
        '
        'pnlTopControls
        '
        Me.pnlTopControls.BackColor = System.Drawing.SystemColors.Window
        Me.pnlTopControls.Controls.Add(Me.lblExit)
        Me.pnlTopControls.Controls.Add(Me.lblMinimize)
        Me.pnlTopControls.Controls.Add(Me.butShowshelf)
        Me.pnlTopControls.Controls.Add(Me.lblBookmarks)
        Me.pnlTopControls.Controls.Add(Me.lblGoto)
        Me.pnlTopControls.Controls.Add(Me.lblIndex)
        Me.pnlTopControls.Controls.Add(Me.lblChapter)
        Me.pnlTopControls.Controls.Add(Me.lblAbout)
        Me.pnlTopControls.Controls.Add(Me.lblNext)
        Me.pnlTopControls.Controls.Add(Me.lblBack)
        Me.pnlTopControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlTopControls.Location = New System.Drawing.Point(0, 548)
        Me.pnlTopControls.Name = "pnlTopControls"
        Me.pnlTopControls.Size = New System.Drawing.Size(788, 40)
        Me.pnlTopControls.TabIndex = 10
        '
        'lblExit
        '
        Me.lblExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExit.BackColor = System.Drawing.Color.Transparent
        Me.lblExit.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblExit.Location = New System.Drawing.Point(753, 7)
        Me.lblExit.Name = "lblExit"
        Me.lblExit.Size = New System.Drawing.Size(24, 24)
        Me.lblExit.TabIndex = 0
        '
        'lblMinimize
        '
        Me.lblMinimize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMinimize.BackColor = System.Drawing.Color.Transparent
        Me.lblMinimize.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblMinimize.Location = New System.Drawing.Point(720, 7)
        Me.lblMinimize.Name = "lblMinimize"
        Me.lblMinimize.Size = New System.Drawing.Size(24, 24)
        Me.lblMinimize.TabIndex = 0
        '
        'butShowshelf
        '
        Me.butShowshelf.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butShowshelf.BackColor = System.Drawing.Color.Transparent
        Me.butShowshelf.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.butShowshelf.Location = New System.Drawing.Point(654, 7)
        Me.butShowshelf.Name = "butShowshelf"
        Me.butShowshelf.Size = New System.Drawing.Size(24, 24)
        Me.butShowshelf.TabIndex = 0
        '
        'lblBookmarks
        '
        Me.lblBookmarks.BackColor = System.Drawing.Color.Transparent
        Me.lblBookmarks.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblBookmarks.Location = New System.Drawing.Point(123, 7)
        Me.lblBookmarks.Name = "lblBookmarks"
        Me.lblBookmarks.Size = New System.Drawing.Size(24, 24)
        Me.lblBookmarks.TabIndex = 0
        '
        'lblGoto
        '
        Me.lblGoto.BackColor = System.Drawing.Color.Transparent
        Me.lblGoto.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblGoto.Location = New System.Drawing.Point(93, 7)
        Me.lblGoto.Name = "lblGoto"
        Me.lblGoto.Size = New System.Drawing.Size(24, 24)
        Me.lblGoto.TabIndex = 0
        '
        'lblIndex
        '
        Me.lblIndex.BackColor = System.Drawing.Color.Transparent
        Me.lblIndex.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblIndex.Location = New System.Drawing.Point(62, 7)
        Me.lblIndex.Name = "lblIndex"
        Me.lblIndex.Size = New System.Drawing.Size(24, 24)
        Me.lblIndex.TabIndex = 0
        '
        'lblChapter
        '
        Me.lblChapter.BackColor = System.Drawing.Color.Transparent
        Me.lblChapter.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblChapter.Location = New System.Drawing.Point(31, 7)
        Me.lblChapter.Name = "lblChapter"
        Me.lblChapter.Size = New System.Drawing.Size(24, 24)
        Me.lblChapter.TabIndex = 0
        '
        'lblAbout
        '
        Me.lblAbout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAbout.BackColor = System.Drawing.Color.Transparent
        Me.lblAbout.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblAbout.Location = New System.Drawing.Point(687, 7)
        Me.lblAbout.Name = "lblAbout"
        Me.lblAbout.Size = New System.Drawing.Size(24, 24)
        Me.lblAbout.TabIndex = 0
        '
        'lblNext
        '
        Me.lblNext.BackColor = System.Drawing.Color.Transparent
        Me.lblNext.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblNext.Location = New System.Drawing.Point(416, 3)
        Me.lblNext.Name = "lblNext"
        Me.lblNext.Size = New System.Drawing.Size(64, 34)
        Me.lblNext.TabIndex = 0
        '
        'lblBack
        '
        Me.lblBack.BackColor = System.Drawing.Color.Transparent
        Me.lblBack.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblBack.Location = New System.Drawing.Point(297, 3)
        Me.lblBack.Name = "lblBack"
        Me.lblBack.Size = New System.Drawing.Size(64, 34)
        Me.lblBack.TabIndex = 0
        '
        'pnlShelf
        '
        Me.pnlShelf.BackgroundImage = CType(resources.GetObject("pnlShelf.BackgroundImage"), System.Drawing.Image)
        Me.pnlShelf.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlShelf.Controls.Add(Me.ListView1)
        Me.pnlShelf.Controls.Add(Me.pnlShelfBottom)
        Me.pnlShelf.Location = New System.Drawing.Point(36, 22)
        Me.pnlShelf.Name = "pnlShelf"
        Me.pnlShelf.Size = New System.Drawing.Size(72, 83)
        Me.pnlShelf.TabIndex = 20
        '
        'ListView1
        '
        Me.ListView1.BackgroundImage = CType(resources.GetObject("ListView1.BackgroundImage"), System.Drawing.Image)
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.LargeImageList = Me.ImageList1
        Me.ListView1.Location = New System.Drawing.Point(0, 0)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(72, 43)
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Tile
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "nothumbnail.png")
        '
        'pnlShelfBottom
        '
        Me.pnlShelfBottom.BackColor = System.Drawing.Color.Transparent
        Me.pnlShelfBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlShelfBottom.Controls.Add(Me.butClosethis)
        Me.pnlShelfBottom.Controls.Add(Me.butKoobDir)
        Me.pnlShelfBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlShelfBottom.Location = New System.Drawing.Point(0, 43)
        Me.pnlShelfBottom.Name = "pnlShelfBottom"
        Me.pnlShelfBottom.Size = New System.Drawing.Size(72, 40)
        Me.pnlShelfBottom.TabIndex = 2
        '
        'butClosethis
        '
        Me.butClosethis.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.butClosethis.ForeColor = System.Drawing.Color.Yellow
        Me.butClosethis.Location = New System.Drawing.Point(-1, 8)
        Me.butClosethis.Name = "butClosethis"
        Me.butClosethis.Size = New System.Drawing.Size(25, 23)
        Me.butClosethis.TabIndex = 2
        Me.butClosethis.Text = "X"
        Me.butClosethis.UseVisualStyleBackColor = True
        '
        'butKoobDir
        '
        Me.butKoobDir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butKoobDir.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.butKoobDir.ForeColor = System.Drawing.Color.Yellow
        Me.butKoobDir.Location = New System.Drawing.Point(-29, 8)
        Me.butKoobDir.Name = "butKoobDir"
        Me.butKoobDir.Size = New System.Drawing.Size(96, 23)
        Me.butKoobDir.TabIndex = 2
        Me.butKoobDir.Text = "Koob Shelf"
        Me.butKoobDir.UseVisualStyleBackColor = True
        '
        'pnlBackGroundContainer
        '
        Me.pnlBackGroundContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBackGroundContainer.Controls.Add(Me.pnlLeft)
        Me.pnlBackGroundContainer.Controls.Add(Me.pnlMain)
        Me.pnlBackGroundContainer.Controls.Add(Me.pnlRight)
        Me.pnlBackGroundContainer.Controls.Add(Me.pnlCover)
        Me.pnlBackGroundContainer.Controls.Add(Me.pnlShelf)
        Me.pnlBackGroundContainer.Controls.Add(Me.pnlTopControls)
        Me.pnlBackGroundContainer.Controls.Add(Me.pnlAckTOC)
        Me.pnlBackGroundContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBackGroundContainer.Location = New System.Drawing.Point(0, 0)
        Me.pnlBackGroundContainer.Name = "pnlBackGroundContainer"
        Me.pnlBackGroundContainer.Size = New System.Drawing.Size(790, 590)
        Me.pnlBackGroundContainer.TabIndex = 21
        '
        'pnlLeft
        '
        Me.pnlLeft.BackColor = System.Drawing.SystemColors.Window
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(30, 548)
        Me.pnlLeft.TabIndex = 14
        '
        'pnlRight
        '
        Me.pnlRight.BackColor = System.Drawing.SystemColors.Window
        Me.pnlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRight.Location = New System.Drawing.Point(758, 0)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Size = New System.Drawing.Size(30, 548)
        Me.pnlRight.TabIndex = 16
        '
        'Reader
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(790, 590)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlBackGroundContainer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Reader"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pnlRightBottom.ResumeLayout(False)
        Me.pnlRightBottom.PerformLayout()
        Me.pnlRightTop.ResumeLayout(False)
        Me.pnlRightTop.PerformLayout()
        Me.pnlLeftTop.ResumeLayout(False)
        Me.pnlLeftTop.PerformLayout()
        Me.pnlBottomLeft.ResumeLayout(False)
        Me.pnlBottomLeft.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMiddle.ResumeLayout(False)
        Me.ctxBookmark.ResumeLayout(False)
        Me.pnlAckTOC.ResumeLayout(False)
        Me.pnlTopRightAck.ResumeLayout(False)
        Me.pnlTopRightAck.PerformLayout()
        Me.pnlCover.ResumeLayout(False)
        Me.pnlCover.PerformLayout()
        Me.pnlTopControls.ResumeLayout(False)
        Me.pnlShelf.ResumeLayout(False)
        Me.pnlShelfBottom.ResumeLayout(False)
        Me.pnlBackGroundContainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rtbRight As Photon.Koob.MyRTB
    Friend WithEvents rtbLeft As Photon.Koob.MyRTB
    Friend WithEvents lblLeftPageNo As System.Windows.Forms.Label
    Friend WithEvents pnlRightBottom As System.Windows.Forms.Panel
    Friend WithEvents lblRightPageNo As System.Windows.Forms.Label
    Friend WithEvents pnlRightTop As System.Windows.Forms.Panel
    Friend WithEvents lblChapterNoRight As System.Windows.Forms.Label
    Friend WithEvents lblChapterNameRight As System.Windows.Forms.Label
    Friend WithEvents pnlLeftTop As System.Windows.Forms.Panel
    Friend WithEvents lblChapterNoLeft As System.Windows.Forms.Label
    Friend WithEvents lblChapterNameLeft As System.Windows.Forms.Label
    Friend WithEvents pnlBottomLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents pnlMiddle As System.Windows.Forms.Panel
    Friend WithEvents pnlCover As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblSubTitle As System.Windows.Forms.Label
    Friend WithEvents lblAuthor As System.Windows.Forms.Label
    Friend WithEvents lblPublished As System.Windows.Forms.Label
    Friend WithEvents pnlTopControls As System.Windows.Forms.Panel
    Friend WithEvents lblExit As Photon.Koob.MyButton
    Friend WithEvents lblMinimize As Photon.Koob.MyButton
    Friend WithEvents lblGoto As Photon.Koob.MyButton
    Friend WithEvents lblChapter As Photon.Koob.MyButton
    Friend WithEvents lblAbout As Photon.Koob.MyButton
    Friend WithEvents lblNext As Photon.Koob.MyButton
    Friend WithEvents lblBack As Photon.Koob.MyButton
    Friend WithEvents pnlRightStack As System.Windows.Forms.Panel
    Friend WithEvents pnlLeftStack As System.Windows.Forms.Panel
    Friend WithEvents lblBackCoverDetails As System.Windows.Forms.Label
    Friend WithEvents pnlAckTOC As System.Windows.Forms.Panel
    Friend WithEvents pnlRightStack2 As System.Windows.Forms.Panel
    Friend WithEvents pnlLeftStack2 As System.Windows.Forms.Panel
    Friend WithEvents pnlMiddleAck As System.Windows.Forms.Panel
    Friend WithEvents rtbAck As Photon.Koob.MyRTB
    Friend WithEvents pnlBottomLeftAck As System.Windows.Forms.Panel
    Friend WithEvents pnlBottomRightAck As System.Windows.Forms.Panel
    Friend WithEvents pnlTopRightAck As System.Windows.Forms.Panel
    Friend WithEvents pnlTopLeftAck As System.Windows.Forms.Panel
    Friend WithEvents lblTableOfContents As System.Windows.Forms.Label
    Friend WithEvents lstToc As System.Windows.Forms.ListView
    Friend WithEvents colHTOCPage As System.Windows.Forms.ColumnHeader
    Friend WithEvents colHTOCPageNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblIndex As Photon.Koob.MyButton
    Friend WithEvents ctxBookmark As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BookmarkPageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblBookmarks As Photon.Koob.MyButton
    Friend WithEvents lblPageBookmark As System.Windows.Forms.Label
    Friend WithEvents pnlShelf As System.Windows.Forms.Panel
    Friend WithEvents butShowshelf As Photon.Koob.MyButton
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents pnlShelfBottom As System.Windows.Forms.Panel
    Friend WithEvents butKoobDir As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents butClosethis As System.Windows.Forms.Button
    Friend WithEvents pnlBackGroundContainer As System.Windows.Forms.Panel
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlRight As System.Windows.Forms.Panel

End Class
