' Runs a book-reading window. A constructor or a shelf double-click calls InitiateBook, which
' opens the book's SQLite file through FirstSetBook, checks and loads its primary data, parameters
' and page list, styles the form from those parameters, and then shows the front cover. Navigation
' steps through a fixed order of views: front cover, front inner, acknowledgements with table of
' contents, two-page inner spreads, back inner and back cover. CurrentPage holds the current view,
' and CurrentPageno holds the left-hand page of the spread, which every path that sets it keeps
' odd. All queries share the connection cnRdr, the command cmRdr and the reader drRdr, so each
' query closes drRdr before the next one runs. Bookmarks are kept on Page objects in memory and
' are written back to the BOOKMARKS table when the form closes or another book is opened.
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.ComponentModel
Imports System.Reflection
Partial Class Reader

    ''' <summary>
    ''' Half the width of pnlMain, set in Reader_Resize; the spine panel is centred on this x
    ''' position.
    ''' </summary>
    Private MidX As Integer
    ''' <summary>
    ''' Half the width of the spine panel. Subtracting it from MidX gives the spine's left edge:
    ''' with pnlMain 800 wide and pnlMiddle 40 wide, MidX is 400, this is 20, and the spine starts
    ''' at x=380.
    ''' </summary>
    Private MidPanelMid As Integer
    ''' <summary>
    ''' The current book path that is open
    ''' </summary>
    ''' <remarks></remarks>
    Private CurrentBookPath As String
    ''' <summary>
    ''' Set by Showpage. lblNext_Click and lblBack_Click decide the next view from it, and
    ''' Reader_Resize uses it to raise the matching panel again.
    ''' </summary>
    Private CurrentPage As PageType
    ''' <summary>
    ''' PageList key of the left-hand page of the shown spread; the right-hand page is the next key.
    ''' LoadPage reads both.
    ''' </summary>
    Private CurrentPageno As Integer
    ''' <summary>
    ''' Taken from the TITLE column of PRIMARYDATA and used as the window caption.
    ''' </summary>
    Private CurrentBookName As String
    ''' <summary>
    ''' Draws header, footer and edge rules in the book's header/footer colour. Until
    ''' ArrangeParameters rebuilds it, InitiateBook sets it to a plain black pen.
    ''' </summary>
    Private LinePen As Pen
    ''' <summary>
    ''' A pen in the page colour. Drawing a rule with it paints over the rule in the page's own
    ''' colour, which is how the left header hides its rule on a chapter's first page.
    ''' </summary>
    Private ErasePen As Pen
    ''' <summary>
    ''' The upper bound of 2 gives three players, indexes 0 to 2. Showpage plays them in turn.
    ''' </summary>
    Private FlipPlayers(2) As System.Media.SoundPlayer

    ''' <summary>
    ''' Page text margins in pixels. ArrangeParameters replaces them with book values, and the
    ''' text-box resize handlers subtract them from the box width to set where lines wrap.
    ''' </summary>
    Private LMargin As Integer = 40
    Private RMargin As Integer = 40
    ''' <summary>
    ''' Becomes True only when all three flip sounds load without error. Showpage plays nothing
    ''' while it is False.
    ''' </summary>
    Private CanSound As Boolean = False
    ''' <summary>
    ''' Set on the first InitiateBook. Every paint handler returns at once until then, because the
    ''' pens and ParameterList are not ready before a book is loaded.
    ''' </summary>
    Private IsInitialized As Boolean

    ''' <summary>
    ''' Replaces the BOOKMARKS table as a whole: it deletes every row, inserts one row per
    ''' bookmarked page, compacts the file and releases the database objects and players. With On
    ''' Error Resume Next, a failing step (for example when no book was ever opened) moves on to the
    ''' next statement instead of stopping the close.
    ''' </summary>
    Private Sub Reader_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        cmRdr.Parameters.Clear()
        cmRdr.CommandText = "DELETE FROM BOOKMARKS"
        cmRdr.ExecuteNonQuery()
        ' The positional ? placeholder is filled by the single parameter added next, whose value
        ' is reset for each bookmarked page before each insert.
        cmRdr.CommandText = "INSERT INTO BOOKMARKS(PAGEID) VALUES(?)"
        cmRdr.Parameters.Add("PAGEID", DbType.Int32)
        Dim i As Integer
        Dim p As Page
        ' PageList keys are page numbers from 1, as LoadChapters assigns them, so this walks every
        ' page, including the padding page when there is one.
        For i = 1 To PageList.Count
            p = PageList(i)
            If p.BookMarked Then
                cmRdr.Parameters("PAGEID").Value = p.PageID
                cmRdr.ExecuteNonQuery()
            End If
        Next
        ' VACUUM rebuilds the file so the space freed by the delete is reclaimed before the
        ' connection closes.
        cmRdr.CommandText = "VACUUM"
        cmRdr.ExecuteNonQuery()
        cmRdr.Dispose()
        drRdr.Close()
        cnRdr.Close()
        cnRdr.Dispose()
        FlipPlayers(0).Dispose()
        FlipPlayers(1).Dispose()
        FlipPlayers(2).Dispose()
    End Sub
    ''' <summary>
    ''' Index of the flip sound Showpage plays next; it cycles 0, 1, 2, 0.
    ''' </summary>
    Private soundno As Integer = 0

    ''' <summary>
    ''' Spreads always start on an odd page, so an even request moves back one. Asking for 8 shows
    ''' the spread 7–8, and asking for 7 shows the same spread. LoadPage then reads keys pno and
    ''' pno+1 from PageList.
    ''' </summary>
    Friend Sub GotoPage(ByVal pno As Integer)
        If pno Mod 2 = 1 Then
            CurrentPageno = pno
        Else
            CurrentPageno = pno - 1
        End If
        Showpage(PageType.InnerPage)
    End Sub
    ''' <summary>
    ''' The three wave files are expected next to the executable. Load reads each one at once, so a
    ''' missing or unreadable file throws here and leaves CanSound False instead of failing later at
    ''' play time.
    ''' </summary>
    Private Sub LoadSounds()
        Try
            FlipPlayers(0) = New System.Media.SoundPlayer()
            FlipPlayers(1) = New System.Media.SoundPlayer()
            FlipPlayers(2) = New System.Media.SoundPlayer()
            FlipPlayers(0).SoundLocation = Path.GetDirectoryName(Application.ExecutablePath) & "\page-flip-10.wav"
            FlipPlayers(1).SoundLocation = Path.GetDirectoryName(Application.ExecutablePath) & "\page-flip-2.wav"
            FlipPlayers(2).SoundLocation = Path.GetDirectoryName(Application.ExecutablePath) & "\page-flip-1.wav"
            FlipPlayers(0).Load()
            FlipPlayers(1).Load()
            FlipPlayers(2).Load()
            CanSound = True
        Catch ex As Exception
            CanSound = False
        End Try
    End Sub
    ''' <summary>
    ''' Left and Right arrows turn pages, and Alt with a letter triggers the matching toolbar action
    ''' by calling its click handler directly with no sender. Both are ignored while the shelf panel
    ''' is showing, since no book view is visible then.
    ''' </summary>
    Private Sub Reader_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Right
                If pnlShelf.Visible Then Return
                lblNext_Click(Nothing, Nothing)
            Case Keys.Left
                If pnlShelf.Visible Then Return
                lblBack_Click(Nothing, Nothing)
        End Select
        If e.Alt Then
            If pnlShelf.Visible Then Return
            Select Case e.KeyCode
                Case Keys.C
                    lblChapter_Click(Nothing, Nothing)
                Case Keys.B
                    lblBookmarks_Click(Nothing, Nothing)
                Case Keys.G
                    lblGoto_Click(Nothing, Nothing)
                Case Keys.I
                    lblIndex_Click(Nothing, Nothing)
                Case Keys.A
                    lblAbout_Click(Nothing, Nothing)
                Case Keys.S
                    butShowshelf_Click(Nothing, Nothing)
                Case Keys.X
                    lblExit_Click(Nothing, Nothing)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Lays out every book panel by hand. pnlMain is sized first, MidX is derived from it, the
    ''' spine is centred on MidX, and then the headers, footers and text boxes are placed against
    ''' the spine's left and right edges, so this order must be kept. For example, with a 1000-wide
    ''' container and 100-wide side panels, pnlMain is 800 wide and MidX is 400.
    ''' </summary>
    Private Sub Reader_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Uses the spine's current width. This method never changes that width; it only stretches
        ' the spine to the page height.
        MidPanelMid = pnlMiddle.Width / 2
        pnlLeftTop.Top = 0
        pnlRightTop.Top = 0
        ' The anchors are set again on every resize before the explicit positions below are
        ' applied.
        pnlMiddle.Anchor = AnchorStyles.Bottom Or AnchorStyles.Top
        pnlBottomLeft.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        pnlLeftTop.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        pnlRightTop.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        pnlRightBottom.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        pnlMiddleAck.Anchor = AnchorStyles.Bottom Or AnchorStyles.Top
        pnlTopLeftAck.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        pnlBottomLeftAck.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        pnlTopRightAck.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        pnlBottomRightAck.Anchor = AnchorStyles.Left Or AnchorStyles.Right


        pnlMain.Location = New Point(pnlLeft.Width, 0)
        ' pnlMain fills the container between the two side panels and below the top control bar.
        pnlMain.Size = New Size(pnlBackGroundContainer.ClientRectangle.Width - pnlLeft.Width - pnlRight.Width, pnlBackGroundContainer.ClientRectangle.Height - pnlTopControls.Height)
        MidX = (pnlMain.Width) / 2
        pnlCover.Location = pnlMain.Location
        pnlCover.Size = pnlMain.Size

        pnlAckTOC.Size = pnlMain.Size
        pnlAckTOC.Location = pnlMain.Location

        pnlShelf.Location = New Point(0, 0)
        pnlShelf.Size = New Size(pnlBackGroundContainer.ClientRectangle.Width, pnlBackGroundContainer.ClientRectangle.Height)

        ' Centres the spine: its left edge is MidX minus half its width.
        pnlMiddle.Location = New Point(MidX - MidPanelMid, 0)
        pnlMiddle.Size = New Size(pnlMiddle.Width, pnlMain.Height)

        pnlMiddleAck.Location = pnlMiddle.Location
        pnlMiddleAck.Size = pnlMiddle.Size


        pnlLeftTop.Location = New Point(pnlLeftStack.Width, 0)
        ' The left header runs from the end of the page-edge strip to the spine and is a fixed 60
        ' pixels high. The right header and both footers copy this size.
        pnlLeftTop.Size = New Size(pnlMiddle.Left - pnlLeftStack.Width, 60)

        pnlRightTop.Location = New Point(pnlMiddle.Left + pnlMiddle.Width, 0)
        pnlRightTop.Size = pnlLeftTop.Size

        ' Footers sit against the bottom of pnlMain, placed by their own height.
        pnlRightBottom.Location = New Point(pnlMiddle.Left + pnlMiddle.Width, pnlMain.Height - pnlRightBottom.Height)
        pnlRightBottom.Size = pnlLeftTop.Size

        pnlBottomLeft.Location = New Point(pnlLeftStack.Width, pnlMain.Height - pnlBottomLeft.Height)
        pnlBottomLeft.Size = pnlLeftTop.Size

        rtbLeft.Location = New Point(pnlLeftStack.Width, pnlLeftTop.Height)
        ' Each text box fills the height between header and footer. With pnlMain 600 high, a
        ' 60-pixel header and a footer 60 high, the box is 480 high.
        rtbLeft.Size = New Size(pnlLeftTop.Width, pnlMain.Height - pnlLeftTop.Height - pnlBottomLeft.Height)

        rtbRight.Location = New Point(pnlMiddle.Left + pnlMiddle.Width, pnlRightTop.Height)
        rtbRight.Size = rtbLeft.Size


        ' The acknowledgements view has its own layout: 40-pixel strips at the top and bottom of
        ' each side, with the text areas between them.
        pnlTopLeftAck.Location = New Point(pnlLeftStack2.Width, 0)
        pnlTopLeftAck.Size = New Size(pnlMiddleAck.Left - pnlLeftStack2.Width, 40)

        pnlBottomLeftAck.Location = New Point(pnlLeftStack2.Width, pnlLeftStack2.Height - 40)
        pnlBottomLeftAck.Size = pnlTopLeftAck.Size

        pnlTopRightAck.Location = New Point(pnlMiddleAck.Left + pnlMiddleAck.Width, 0)
        pnlTopRightAck.Size = pnlTopLeftAck.Size

        pnlBottomRightAck.Location = New Point(pnlMiddleAck.Left + pnlMiddleAck.Width, pnlLeftStack2.Height - 40)
        pnlBottomRightAck.Size = pnlTopLeftAck.Size


        ' The Next and Back labels sit 50 pixels to either side of the control bar's centre.
        lblNext.Location = New Point((pnlTopControls.Width / 2) + 50, 5)
        lblBack.Location = New Point((pnlTopControls.Width / 2) - lblBack.Width - 50, 5)

        rtbAck.Location = New Point(pnlLeftStack2.Width, pnlTopLeftAck.Height)
        ' Height is the stack height less 80, which leaves room for the 40-pixel top strip and the
        ' 40-pixel bottom strip.
        rtbAck.Size = New Size(pnlMiddleAck.Left - pnlLeftStack2.Width, pnlLeftStack2.Height - 80)

        lstToc.Location = New Point(pnlMiddleAck.Left + pnlMiddleAck.Width, pnlTopRightAck.Height)
        lstToc.Size = rtbAck.Size

        ' Centres the contents heading horizontally in the top-right strip, 5 pixels above the
        ' strip's bottom.
        lblTableOfContents.Location = New Point((pnlTopRightAck.Width / 2) - (lblTableOfContents.Width / 2), pnlTopRightAck.Height - lblTableOfContents.Height - 5)



        ' Repositions the cover labels for the new size, then shows and raises the panel for the
        ' current view. The front cover has no case here, so its panel is left as it is.
        SetLabels()
        Select Case CurrentPage
            Case PageType.Acknowledgements
                pnlAckTOC.Show()
                pnlAckTOC.BringToFront()
            Case PageType.BackCover
                pnlCover.Show()
                pnlCover.BringToFront()
            Case PageType.BackInner
                pnlCover.Show()
                pnlCover.BringToFront()
            Case PageType.FrontInner
                pnlCover.Show()
                pnlCover.BringToFront()
            Case PageType.InnerPage
                pnlMain.Show()
                pnlMain.BringToFront()
        End Select
    End Sub
    ''' <summary>
    ''' Start-up path when no book is passed in code. Element 0 of the command-line arguments is the
    ''' executable, so a length of 1 means no file was given and the shelf is shown. Otherwise the
    ''' first argument is opened if it exists; if it does not, End stops the whole process. The book
    ''' folder comes from settings, and when it is empty it falls back to KOOB_DIR and that value is
    ''' saved. On Error Resume Next makes any failing step move on to the next.
    ''' </summary>
    Public Sub New()
        On Error Resume Next
        ' This call is required by the designer.
        InitializeComponent()
        Dim args() As String = System.Environment.GetCommandLineArgs
        KOOBSDIR = My.Settings.KoobDirectory
        If String.IsNullOrEmpty(KOOBSDIR) Then
            KOOBSDIR = KOOB_DIR
            My.Settings.KoobDirectory = KOOBSDIR
            My.Settings.Save()
        End If

        If args.Length = 1 Then
            butShowshelf_Click(Nothing, Nothing)
            Return
        End If
        If IO.File.Exists(args(1)) Then
            InitiateBook(args(1))
            Return
        End If
        MsgBox("No such file exists", MsgBoxStyle.Critical)
        End

    End Sub
    ''' <summary>
    ''' Opens the given book straight away, without the shelf or the folder setting.
    ''' </summary>
    Public Sub New(ByVal bookpath As String)
        InitializeComponent()
        InitiateBook(bookpath)
    End Sub
    ''' <summary>
    ''' Loads a book into the form. FirstSetBook must open the connection before LoadPrimary queries
    ''' it. When LoadPrimary returns False, it has already shown the shelf, so loading stops.
    ''' LoadParameters must fill ParameterList before LoadChapters (the contents fonts and colours)
    ''' and ArrangeParameters use it. Sounds are loaded only once for the form's lifetime, however
    ''' many books are opened.
    ''' </summary>
    Public Sub InitiateBook(ByVal bp As String)

        If IsInitialized = False Then
            LoadSounds()
            IsInitialized = True
        End If

        CurrentBookPath = bp
        ' Images stored in the book are written here as files named from this prefix, a unique id
        ' and .png before they are loaded.
        IO.Directory.CreateDirectory(TEMP_IMAGEDIR)
        TEMP_IMAGEPREFIX = IO.Path.Combine(TEMP_IMAGEDIR, "temp")
        pnlShelf.Hide()
        pnlMain.Hide()
        pnlTopControls.Show()
        pnlLeft.Show()
        pnlRight.Show()
        pnlTopControls.SendToBack()

        ' Placeholder pens so the paint handlers have something to draw with before
        ' ArrangeParameters builds the book's pens.
        LinePen = New Pen(Color.Black, 1)
        ErasePen = New Pen(Color.Black, 1)

        ' FirstSetBook returns no result, so loading goes on to LoadPrimary whatever happened
        ' there. LoadPrimary's own checks are what end loading for a book without the required
        ' data.
        FirstSetBook()
        If LoadPrimary() = False Then Return
        Me.Text = CurrentBookName
        LoadParameters()
        LoadChapters()
        ArrangeParameters()

        Showpage(PageType.FrontCover)
        SetLabels()

    End Sub
    ''' <summary>
    ''' Places the cover labels at quarter points of the cover panel. Title, subtitle and author are
    ''' centred on the three-quarter mark and the publish line on the one-quarter mark. With an
    ''' 800-wide cover and a 200-wide title, the title goes to x=500. The subtitle sits 50 pixels
    ''' right of centre, just below the title. The back-cover text box fills the left half less 50
    ''' pixels. Errors skip to the next statement.
    ''' </summary>
    Private Sub SetLabels()
        On Error Resume Next
        lblTitle.Location = New Point(3 * (pnlCover.Width / 4) - (lblTitle.Width / 2), 50)
        lblSubTitle.Location = New Point(3 * (pnlCover.Width / 4) - (lblSubTitle.Width / 2) + 50, lblTitle.Height + 10 + 50)
        lblAuthor.Location = New Point(3 * (pnlCover.Width / 4) - (lblAuthor.Width / 2), pnlCover.Height - 200)
        lblPublished.Location = New Point(1 * (pnlCover.Width / 4) - (lblPublished.Width / 2), pnlCover.Height - 320)
        lblBackCoverDetails.Size = New Size((pnlCover.Width / 2) - 50, pnlCover.Height - 120)
        lblBackCoverDetails.Location = New Point(20, 100)
    End Sub
    ''' <summary>
    ''' Positions the header and footer labels. Chapter names sit 20 pixels from each header's right
    ''' edge and chapter numbers 10 pixels from its left, both centred vertically. Page numbers are
    ''' centred in the footers, 10 pixels down. Showpage calls this after LoadPage has set the label
    ''' texts.
    ''' </summary>
    Private Sub SetDynamicContent()
        On Error Resume Next
        lblChapterNameLeft.Location = New Point(pnlLeftTop.Width - lblChapterNameLeft.Width - 20, pnlLeftTop.Height / 2 - lblChapterNameLeft.Height / 2)
        lblChapterNameRight.Location = New Point(pnlRightTop.Width - lblChapterNameRight.Width - 20, pnlRightTop.Height / 2 - lblChapterNameRight.Height / 2)
        lblChapterNoLeft.Location = New Point(10, pnlLeftTop.Height / 2 - lblChapterNoLeft.Height / 2)
        lblChapterNoRight.Location = New Point(10, pnlRightTop.Height / 2 - lblChapterNoRight.Height / 2)
        lblLeftPageNo.Location = New Point(pnlBottomLeft.Width / 2 - lblLeftPageNo.Width / 2, 10)
        lblRightPageNo.Location = New Point(pnlRightBottom.Width / 2 - lblRightPageNo.Width / 2, 10)
    End Sub
    ''' <summary>
    ''' Reads the one PRIMARYDATA row into Primary by column position, rejects a database version
    ''' other than KoobDBVersion, and checks that every parameter id from 0 to ParameterCount-1 has
    ''' a PARAMETERS row. It then fills the cover labels and sizes the form. Each rejection shows a
    ''' message, switches to the shelf and returns False. After an exception the function ends
    ''' without a Return, so it yields the Boolean default, False.
    ''' </summary>
    Private Function LoadPrimary() As Boolean
        Try
            cmRdr.Parameters.Clear()
            cmRdr.CommandText = "SELECT TITLE,SUBTITLE,AUTHOR,BOOKSIZE,PUBLISHDATE  " _
                            & ",CREATEDAPP,DBVERSION,APPVERSION " _
                            & "FROM PRIMARYDATA"
            drRdr = cmRdr.ExecuteReader
            ' Cleared first so no entry from a previously opened book remains.
            Primary.Clear()
            If drRdr.Read = True Then
                With Primary
                    CurrentBookName = drRdr(0)
                    .Add(PrimaryData.Title, drRdr(0))
                    .Add(PrimaryData.SubTitle, drRdr(1))
                    .Add(PrimaryData.Author, drRdr(2))
                    .Add(PrimaryData.BookSize, drRdr(3))
                    .Add(PrimaryData.PublishDate, drRdr(4))
                    .Add(PrimaryData.CreatdApp, drRdr(5))
                    .Add(PrimaryData.DBVersion, drRdr(6))
                    .Add(PrimaryData.AppVersion, drRdr(7))
                End With
            Else
                drRdr.Close()
                MsgBox("Book has no required primary data", MsgBoxStyle.Critical)
                butShowshelf_Click(Nothing, Nothing)
                Return False
            End If
            drRdr.Close()
            ' A book built for another database version is refused as a whole instead of being
            ' read in part.
            If Primary(PrimaryData.DBVersion) <> KoobDBVersion Then
                MsgBox("The database version is " & Primary(PrimaryData.DBVersion) & " where as the reader can read " & KoobDBVersion & " so exiting now", MsgBoxStyle.Critical)
                butShowshelf_Click(Nothing, Nothing)
                Return False
            End If

            Dim parmid As Integer
            For parmid = 0 To ParameterCount - 1
                ' SELECT 1 only tests whether the row exists; HasRows is the whole check.
                cmRdr.CommandText = "SELECT 1 FROM PARAMETERS WHERE PARM=@PARM"
                cmRdr.Parameters.Clear()
                cmRdr.Parameters.AddWithValue("@PARM", GetParmName(parmid))
                drRdr = cmRdr.ExecuteReader
                If drRdr.HasRows = False Then
                    drRdr.Close()
                    MsgBox("The book has missing " & GetParmName(parmid) & " parameter entry. so exiting", MsgBoxStyle.Information)
                    butShowshelf_Click(Nothing, Nothing)
                    Return False
                End If
                drRdr.Close()
            Next

            'set the labels from primary data
            lblTitle.Text = Primary(PrimaryData.Title)
            lblSubTitle.Text = Primary(PrimaryData.SubTitle)
            lblAuthor.Text = "by " & Primary(PrimaryData.Author)
            ' When the stored date parses as a date, it is shown as dd-MMM-yyyy; otherwise the raw
            ' text is shown. The creating application follows on a new line.
            lblPublished.Text = "Publish date: " & If(IsDate(Primary(PrimaryData.PublishDate)), Format(CDate(Primary(PrimaryData.PublishDate)), "dd-MMM-yyyy"), Primary(PrimaryData.PublishDate)) & ControlChars.Lf & " App: " & Primary(PrimaryData.CreatdApp)
            ' BOOKSIZE holds width and height separated by a comma, such as "1024,700", which
            ' gives a 1024×700 form. Each part is converted to Integer implicitly.
            Dim ta() As String = Primary(PrimaryData.BookSize).Split(",")
            Size = New Size(ta(0), ta(1))
            Return True
        Catch ex As Exception
            DE(ex)
        End Try

    End Function
    ''' <summary>
    ''' Applies the loaded parameter values to the controls: desk and bar images with their tile
    ''' flags (tiled only when the flag is "Y"), the page colour on every page surface, header and
    ''' footer fonts and colours, toolbar images, margins and pens. The desk tile layouts are set
    ''' twice; the later setting, Stretch when the flag is not "Y", is the one that stays.
    ''' </summary>
    Private Sub ArrangeParameters()
        ' Every lookup assumes the key exists, which LoadPrimary has checked for each parameter
        ' id.
        pnlLeft.BackgroundImage = ParameterList(Parameters.DESKLEFTIMAGE).Value
        If ParameterList(Parameters.DESKLEFTTILE).Value = "Y" Then
            pnlLeft.BackgroundImageLayout = ImageLayout.Tile
        Else
            pnlLeft.BackgroundImageLayout = ImageLayout.None
        End If
        pnlRight.BackgroundImage = ParameterList(Parameters.DESKRIGHTIMAGE).Value
        If ParameterList(Parameters.DESKRIGHTTILE).Value = "Y" Then
            pnlRight.BackgroundImageLayout = ImageLayout.Tile
        Else
            pnlRight.BackgroundImageLayout = ImageLayout.None
        End If
        pnlTopControls.BackgroundImage = ParameterList(Parameters.CONTROLSIMAGE).Value
        If ParameterList(Parameters.CONTROLSTILE).Value = "Y" Then
            pnlTopControls.BackgroundImageLayout = ImageLayout.Tile
        Else
            pnlTopControls.BackgroundImageLayout = ImageLayout.None
        End If

        pnlMiddle.BackgroundImage = ParameterList(Parameters.MIDBOOKIMAGE).Value
        pnlMiddle.BackgroundImageLayout = ImageLayout.Tile

        pnlMiddleAck.BackgroundImage = ParameterList(Parameters.MIDBOOKIMAGE).Value
        pnlMiddleAck.BackgroundImageLayout = ImageLayout.Tile


        ' The back-cover text is set here but shown only by Showpage on the back cover.
        lblBackCoverDetails.Text = ParameterList(Parameters.BackCoverDetails).Value

        pnlAckTOC.BackColor = ParameterList(Parameters.PAGECOLOR).Value
        pnlLeftStack.BackColor = ParameterList(Parameters.PAGECOLOR).Value
        pnlRightStack.BackColor = ParameterList(Parameters.PAGECOLOR).Value
        pnlLeftStack2.BackColor = ParameterList(Parameters.PAGECOLOR).Value
        pnlRightStack2.BackColor = ParameterList(Parameters.PAGECOLOR).Value
        rtbAck.BackColor = ParameterList(Parameters.PAGECOLOR).Value
        lstToc.BackColor = ParameterList(Parameters.PAGECOLOR).Value
        rtbLeft.BackColor = ParameterList(Parameters.PAGECOLOR).Value
        rtbRight.BackColor = ParameterList(Parameters.PAGECOLOR).Value

        pnlLeftTop.BackColor = ParameterList(Parameters.PAGECOLOR).Value
        pnlBottomLeft.BackColor = ParameterList(Parameters.PAGECOLOR).Value
        pnlRightTop.BackColor = ParameterList(Parameters.PAGECOLOR).Value
        pnlRightBottom.BackColor = ParameterList(Parameters.PAGECOLOR).Value
        pnlAckTOC.BackColor = ParameterList(Parameters.PAGECOLOR).Value
        lstToc.ForeColor = ParameterList(Parameters.HEADERFOOTERCOLOR).Value
        rtbAck.BackColor = ParameterList(Parameters.PAGECOLOR).Value

        pnlTopLeftAck.BackColor = ParameterList(Parameters.PAGECOLOR).Value
        pnlBottomLeftAck.BackColor = ParameterList(Parameters.PAGECOLOR).Value
        pnlTopRightAck.BackColor = ParameterList(Parameters.PAGECOLOR).Value
        pnlBottomRightAck.BackColor = ParameterList(Parameters.PAGECOLOR).Value


        lblChapterNameLeft.Font = ParameterList(Parameters.HEADERFONT).Value
        lblChapterNameLeft.ForeColor = ParameterList(Parameters.HEADERFOOTERCOLOR).Value
        lblChapterNameRight.Font = ParameterList(Parameters.HEADERFONT).Value
        lblChapterNameRight.ForeColor = ParameterList(Parameters.HEADERFOOTERCOLOR).Value

        lblLeftPageNo.Font = ParameterList(Parameters.FOOTERFONT).Value
        lblLeftPageNo.ForeColor = ParameterList(Parameters.HEADERFOOTERCOLOR).Value
        lblRightPageNo.Font = ParameterList(Parameters.FOOTERFONT).Value
        lblRightPageNo.ForeColor = ParameterList(Parameters.HEADERFOOTERCOLOR).Value


        lblChapterNoLeft.Font = ParameterList(Parameters.HEADERFONT).Value
        lblChapterNoLeft.ForeColor = ParameterList(Parameters.HEADERFOOTERCOLOR).Value
        lblChapterNoRight.Font = ParameterList(Parameters.HEADERFONT).Value
        lblChapterNoRight.ForeColor = ParameterList(Parameters.HEADERFOOTERCOLOR).Value

        lstToc.Font = ParameterList(Parameters.FOOTERFONT).Value


        If ParameterList(Parameters.DESKLEFTTILE).Value = "Y" Then
            pnlLeft.BackgroundImageLayout = ImageLayout.Tile
        Else
            pnlLeft.BackgroundImageLayout = ImageLayout.Stretch
        End If
        If ParameterList(Parameters.DESKRIGHTTILE).Value = "Y" Then
            pnlRight.BackgroundImageLayout = ImageLayout.Tile
        Else
            pnlRight.BackgroundImageLayout = ImageLayout.Stretch
        End If

        pnlLeftTop.BackgroundImage = ParameterList(Parameters.PAGETOPIMAGE).Value
        pnlRightTop.BackgroundImage = ParameterList(Parameters.PAGETOPIMAGE).Value
        pnlBottomLeft.BackgroundImage = ParameterList(Parameters.PAGEBOTTOMIMAGE).Value
        pnlRightBottom.BackgroundImage = ParameterList(Parameters.PAGEBOTTOMIMAGE).Value
        If ParameterList(Parameters.PAGEBOTTOMTILE).Value = "Y" Then
            pnlBottomLeft.BackgroundImageLayout = ImageLayout.Tile
            pnlRightBottom.BackgroundImageLayout = ImageLayout.Tile
        Else
            pnlBottomLeft.BackgroundImageLayout = ImageLayout.Stretch
            pnlRightBottom.BackgroundImageLayout = ImageLayout.Stretch
        End If
        If ParameterList(Parameters.PAGETOPTILE).Value = "Y" Then
            pnlLeftTop.BackgroundImageLayout = ImageLayout.Tile
            pnlRightTop.BackgroundImageLayout = ImageLayout.Tile
        Else
            pnlLeftTop.BackgroundImageLayout = ImageLayout.Stretch
            pnlRightTop.BackgroundImageLayout = ImageLayout.Stretch
        End If

        ' Each label shows only when its flag is "Y".
        lblChapterNameLeft.Visible = ParameterList(Parameters.SHOWCHAPTER).Value = "Y"
        lblChapterNameRight.Visible = ParameterList(Parameters.SHOWCHAPTER).Value = "Y"
        lblChapterNoLeft.Visible = ParameterList(Parameters.SHOWCHAPTERNO).Value = "Y"
        lblChapterNoRight.Visible = ParameterList(Parameters.SHOWCHAPTERNO).Value = "Y"
        lblLeftPageNo.Visible = ParameterList(Parameters.SHOWPAGENO).Value = "Y"
        lblRightPageNo.Visible = ParameterList(Parameters.SHOWPAGENO).Value = "Y"
        lblExit.Image = ParameterList(Parameters.EXITIMAGE).Value
        lblAbout.Image = ParameterList(Parameters.ABOUTIMAGE).Value
        lblMinimize.Image = ParameterList(Parameters.MINIMIZEIMAGE).Value
        lblGoto.Image = ParameterList(Parameters.GOTOIMAGE).Value
        lblChapter.Image = ParameterList(Parameters.CHAPTERSIMAGE).Value
        lblNext.Image = ParameterList(Parameters.NEXTIMAGE).Value
        lblBack.Image = ParameterList(Parameters.BACKIMAGE).Value

        lblIndex.Image = ParameterList(Parameters.INDEXIMAGE).Value
        lblBookmarks.Image = ParameterList(Parameters.BOOKMARKBUTTONIMAGE).Value
        lblPageBookmark.Image = ParameterList(Parameters.BOOKMARKIMAGE).Value
        butShowshelf.Image = ParameterList(Parameters.SHELFBUTTONIMAGE).Value

        lblTableOfContents.Font = ParameterList(Parameters.HEADERFONT).Value
        lblTableOfContents.ForeColor = ParameterList(Parameters.HEADERFOOTERCOLOR).Value

        ' SelectionAlignment applies at the current caret position, so it sets justification for
        ' the text that follows there.
        rtbLeft.SelectionAlignment = TextAlign.Justify
        rtbRight.SelectionAlignment = TextAlign.Justify
        rtbAck.SelectionAlignment = TextAlign.Justify

        ' Both page boxes get the book's left margin value, and the acknowledgements box a fixed
        ' 15, passed with each control's window handle.
        SetMargin(MarginType.Left, rtbLeft.Handle, ParameterList(Parameters.PAGEMARGINLEFT).Value)
        SetMargin(MarginType.Left, rtbRight.Handle, ParameterList(Parameters.PAGEMARGINLEFT).Value)
        SetMargin(MarginType.Left, rtbAck.Handle, 15)

        ' These feed rtbLeft_Resize and rtbRight_Resize: the left box wraps with LMargin and the
        ' right box with RMargin.
        LMargin = ParameterList(Parameters.PAGEMARGINLEFT).Value
        RMargin = ParameterList(Parameters.PAGEMARGINRIGHT).Value
        ' Rebuilt from the book's colours, so rules follow the header/footer colour and erasing
        ' uses the page colour.
        LinePen = New Pen(CType(ParameterList(Parameters.HEADERFOOTERCOLOR).Value, Color), 1)
        ErasePen = New Pen(CType(ParameterList(Parameters.PAGECOLOR).Value, Color), 1)
    End Sub
    ''' <summary>
    ''' The one connection object is reused across books: the open book's bookmarks are written
    ''' back as on closing, then it is closed and pointed at the new file. A new command is built
    ''' each time.
    ''' </summary>
    Private Sub FirstSetBook()
        Try

            ' An open connection means another book is loaded, so its bookmarks are saved the same
            ' way as on closing before the connection is pointed at the new file. With no
            ' connection object yet, one is created.
            If cnRdr IsNot Nothing Then
                If cnRdr.State = ConnectionState.Open Then
                    cmRdr.Parameters.Clear()
                    cmRdr.CommandText = "DELETE FROM BOOKMARKS"
                    cmRdr.ExecuteNonQuery()
                    cmRdr.CommandText = "INSERT INTO BOOKMARKS(PAGEID) VALUES(?)"
                    cmRdr.Parameters.Add("PAGEID", DbType.Int32)
                    For Each p As Page In PageList.Values
                        If p.BookMarked Then
                            cmRdr.Parameters("PAGEID").Value = p.PageID
                            cmRdr.ExecuteNonQuery()
                        End If
                    Next
                    cnRdr.Close()
                End If
            Else
                cnRdr = New SQLite.SQLiteConnection
            End If
            ' ConnString is a template; its #FPATH# marker is replaced by the book's path.
            cnRdr.ConnectionString = ConnString.Replace("#FPATH#", CurrentBookPath)
            cnRdr.Open()

            ' The old command is dropped because it was tied to the previous connection's state.
            If cmRdr IsNot Nothing Then cmRdr.Dispose()
            cmRdr = New SQLite.SQLiteCommand
            cmRdr.Connection = cnRdr

            ' A file whose PRIMARYDATA table has no rows is refused. A file lacking the table
            ' throws instead and ends in the catch.
            cmRdr.Parameters.Clear()
            cmRdr.CommandText = "SELECT COUNT(*) FROM PRIMARYDATA"
            drRdr = cmRdr.ExecuteReader
            Dim ii As Integer = 0
            If drRdr.Read = True Then
                ii = drRdr(0)
            End If
            drRdr.Close()
            If ii = 0 Then
                MsgBox("This is not a valid Koob", MsgBoxStyle.Critical)
                Close()
                Return
            End If

        Catch ex As Exception
            DE(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds PageList in reading order: chapter number, then page within the chapter. Pages are
    ''' numbered 1, 2, 3 across the whole book, and these numbers are the list keys. The first page
    ''' of each chapter is flagged, bookmarks are applied, the list is padded to an even count, and
    ''' the contents list is built. For example, chapter 1 with 3 pages and chapter 2 with 2 pages
    ''' give pages 1–5, with pages 1 and 4 starting chapters and a padding page 6 added.
    ''' </summary>
    Private Sub LoadChapters()
        Try
            cmRdr.Parameters.Clear()
            cmRdr.CommandText = "SELECT CHAPTERID,NAME,CHAPTERPAGENO,A.ID,B.CHAPTERNO,A.PAGETITLE,A.TAGS FROM PAGES A,CHAPTERS B " _
                & "WHERE B.ID=A.CHAPTERID ORDER BY CHAPTERNO,CHAPTERPAGENO"
            drRdr = cmRdr.ExecuteReader
            Dim p As Page
            PageList.Clear()
            Dim pn As Integer = 1
            ' Starts at -1, so the first row counts as a chapter start for any non-negative
            ' chapter number.
            Dim lastchapterno As Integer = -1
            While drRdr.Read
                p = New Page
                With p
                    .PageID = drRdr(3)
                    .ChapterID = drRdr(0)
                    .ChapterName = drRdr(1)
                    .ChapterPageNo = drRdr(2)
                    .ChapterNo = drRdr(4)
                    If lastchapterno <> .ChapterNo Then
                        .ChapterStart = True
                        lastchapterno = .ChapterNo
                    End If
                    .PageNo = pn
                    ' Null titles and tags become empty strings, so later IsNullOrEmpty checks and
                    ' splitting see text.
                    If drRdr.IsDBNull(5) Then
                        .Title = ""
                    Else
                        .Title = drRdr(5).ToString
                    End If
                    If drRdr.IsDBNull(6) Then
                        .Tags = ""
                    Else
                        .Tags = drRdr(6).ToString
                    End If
                End With
                PageList.Add(pn, p)
                pn += 1
            End While
            drRdr.Close()
            cmRdr.Parameters.Clear()
            cmRdr.CommandText = "SELECT PAGEID FROM BOOKMARKS ORDER BY PAGEID"
            drRdr = cmRdr.ExecuteReader
            ' Each stored bookmark id is compared with every page, so the cost grows with
            ' bookmarks times pages.
            Do While drRdr.Read
                For Each bp As Page In PageList.Values
                    If bp.PageID = drRdr(0) Then bp.BookMarked = True
                Next
            Loop
            drRdr.Close()

            ' An odd page count leaves the last spread without a right page, so a padding page
            ' keyed Count+1 is added. It has PageID -999, which LoadPage treats as "no right
            ' page", and it carries the last page's chapter name with the next chapter page
            ' number. In the example above, the padding page gets chapter 2's name and chapter
            ' page 3.
            If PageList.Count Mod 2 = 1 And PageList.Count <> 0 Then
                p = New Page
                With p
                    .PageID = -999
                    .ChapterName = PageList(pn - 1).ChapterName
                    .ChapterPageNo = PageList(pn - 1).ChapterPageNo + 1
                    PageList.Add(pn, p)
                End With
            End If
            ' load TOC
            lstToc.Items.Clear()
            ' Adds one heading row "number. name" per chapter start, then one indented row per
            ' entry of a page's PageTitleCollection, numbered chapter.sub with the sub number
            ' restarting at 1 in each chapter. A chapter 2 starting on page 4 with titles Intro
            ' and Setup gives "2. name", "2.1 Intro" and "2.2 Setup", all pointing to page 4. The
            ' second column holds the page number that lstToc_Click reads.
            Dim T As String
            Dim LI, TL As ListViewItem
            Dim subcount As Integer = 0
            For i = 1 To PageList.Count
                p = PageList(i)
                If p.ChapterStart Then
                    subcount = 1
                    TL = New ListViewItem(p.ChapterNo & ". " & p.ChapterName)
                    TL.Font = ParameterList(Parameters.HEADERFONT).Value
                    TL.ForeColor = ParameterList(Parameters.HEADERFOOTERCOLOR).Value
                    TL.SubItems.Add(p.PageNo)
                    lstToc.Items.Add(TL)
                End If
                If Not String.IsNullOrEmpty(p.Title) Then
                    For Each T In p.PageTitleCollection
                        LI = New ListViewItem("      " & p.ChapterNo & "." & subcount & " " & T)
                        LI.Font = ParameterList(Parameters.FOOTERFONT).Value
                        LI.ForeColor = ParameterList(Parameters.HEADERFOOTERCOLOR).Value
                        LI.SubItems.Add(p.PageNo)
                        lstToc.Items.Add(LI)
                        subcount += 1
                    Next
                End If
            Next
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reads every parameter and converts its value by the PARMTYPE letter. Images and rich text
    ''' come from RICHCONTENT (column 3), numbers, flags, fonts and colours from TEXTCONTENT (column
    ''' 2), and big text from BIGTEXTCONTENT (column 4). Results are keyed by ParameterName. For an
    ''' unknown type letter, a message is shown and Close is called, but the loop goes on and still
    ''' adds that parameter without a value.
    ''' </summary>
    Private Sub LoadParameters()
        Try
            cmRdr.Parameters.Clear()
            cmRdr.CommandText = "SELECT PARM,PARMTYPE,TEXTCONTENT,RICHCONTENT,BIGTEXTCONTENT FROM PARAMETERS ORDER BY PARMTYPE,PARM"
            drRdr = cmRdr.ExecuteReader
            ParameterList.Clear()
            Dim P As Parameter
            While drRdr.Read
                P = MakeParameterObject(drRdr(0))
                Select Case drRdr(1)
                    Case "I"
                        P.Value = LoadImage(drRdr(0), drRdr, 3)
                    Case "W"
                        P.Value = GetNumber(drRdr(0), drRdr, 2)
                    Case "C"
                        P.Value = GetCharValue(drRdr(0), drRdr, 2)
                    Case "R"
                        P.Value = LoadRichtext(drRdr(0), drRdr, 3)
                    Case "Y"
                        P.Value = GetFont(drRdr(0), drRdr, 2)
                    Case "X"
                        P.Value = GetColor(drRdr(0), drRdr, 2)
                    Case "T"
                        P.Value = GetBigText(drRdr(0), drRdr, 4)
                    Case Else
                        MsgBox("No such type defined in parm types", MsgBoxStyle.Critical)
                        Close()
                End Select
                ParameterList.Add(P.ParameterName, P)
            End While
            drRdr.Close()
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the stored bytes to a new temp file and loads it with Image.FromFile. The image keeps
    ''' that file open, which is why each image gets its own uniquely named file. The content is
    ''' late-bound, so any reader with IsDBNull and an indexer works. A null column or an error
    ''' returns Nothing.
    ''' </summary>
    Friend Function LoadImage(ByVal parmname As String, ByVal content As Object, ByVal index As Integer) As Image
        Try
            If content.isdbnull(index) = False Then
                Dim B As Byte() = content(index)
                Dim BW As BinaryWriter
                If content.isdbnull(index) = False Then
                    Dim TEMPFILE = TEMP_IMAGEPREFIX & GETUNIQUEID() & ".png"
                    Dim SW As New StreamWriter(TEMPFILE, False)
                    BW = New BinaryWriter(SW.BaseStream)
                    BW.Write(B)
                    SW.Close()
                    SW.Dispose()
                    BW.Close()
                    Return Image.FromFile(TEMPFILE)
                End If
            End If
        Catch ex As Exception
            DE(ex)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Gets the rich text through DecompressBytes; a null column gives an empty string.
    ''' </summary>
    Private Function LoadRichtext(ByVal parmname As String, ByVal content As Object, ByVal index As Integer) As String
        Try
            Dim TXT As String = ""
            If content.IsDBNull(index) = False Then
                TXT = DecompressBytes(content(index))
            End If
            Return TXT
        Catch ex As Exception
            DE(ex)
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' A null column gives "30", which the Integer return type converts to 30. A stored "40"
    ''' becomes 40.
    ''' </summary>
    Private Function GetNumber(ByVal parmname As String, ByVal content As Object, ByVal index As Integer) As Integer
        Try
            Return IIf(content.isdbnull(index), "30", content(index))
        Catch ex As Exception
            DE(ex)
        End Try
    End Function
    ''' <summary>
    ''' A null flag defaults to "Y", so a missing value turns its feature on.
    ''' </summary>
    Private Function GetCharValue(ByVal parmname As String, ByVal content As Object, ByVal index As Integer) As String
        Try
            Return IIf(content.isdbnull(index), "Y", content(index))
        Catch ex As Exception
            DE(ex)
        End Try
        Return "Y"
    End Function
    ''' <summary>
    ''' A null column gives the text "Notext".
    ''' </summary>
    Private Function GetBigText(ByVal parmname As String, ByVal content As Object, ByVal index As Integer) As String
        Try
            Return IIf(content.isdbnull(index), "Notext", content(index))
        Catch ex As Exception
            DE(ex)
        End Try
        Return "Notext"
    End Function
    ''' <summary>
    ''' Parses text such as "Name=Arial;Size=12;Style=Bold,Italic" into Arial 12 pt bold italic,
    ''' with Verdana 10 regular for null values. Unknown keys are ignored. "Regular" resets the
    ''' style, so "Bold,Regular" ends regular. Size is converted to Integer with VB rounding, so
    ''' "10.5" gives 10. A "Name" or "Size" part with no "=" throws, and the catch returns Verdana
    ''' 10 regular.
    ''' </summary>
    Private Function GetFont(ByVal parmname As String, ByVal content As Object, ByVal index As Integer) As Font
        Try
            Dim f As String = IIf(content.isdbnull(index), "Name=Verdana;Size=10;Style=Regular", content(index))
            Dim fontattributes() As String = f.Split(";")
            Dim fontname As String = "Verdana"
            Dim fontsize As Integer = 10
            Dim fstyle As FontStyle = FontStyle.Regular
            For Each a In fontattributes
                Dim FA() As String = a.Split("=")
                Select Case FA(0)
                    Case "Name"
                        fontname = FA(1)
                    Case "Size"
                        fontsize = FA(1)
                    Case "Style"
                        For Each STY In FA(1).Split(",")
                            Select Case STY
                                Case "Regular"
                                    fstyle = FontStyle.Regular
                                Case "Bold"
                                    fstyle = fstyle Or FontStyle.Bold
                                Case "Italic"
                                    fstyle = fstyle Or FontStyle.Italic
                                Case "Underline"
                                    fstyle = fstyle Or FontStyle.Underline
                                Case "Strikeout"
                                    fstyle = fstyle Or FontStyle.Strikeout
                            End Select
                        Next
                End Select
            Next
            Return New Font(fontname, fontsize, fstyle, GraphicsUnit.Point)
        Catch ex As Exception
            DE(ex)
        End Try
        Return New Font("Verdana", 10, FontStyle.Regular, GraphicsUnit.Point)
    End Function
    ''' <summary>
    ''' Parses "r,g,b" as an opaque colour: "255,0,0" is red, and null gives black. After an error
    ''' the function ends without a Return and yields the default Color value.
    ''' </summary>
    Private Function GetColor(ByVal parmname As String, ByVal content As Object, ByVal index As Integer) As Color
        Try
            Dim C As String = IIf(content.isdbnull(index), "0,0,0", content(index))
            Dim cs() As String = C.Split(",")
            Return Color.FromArgb(255, cs(0), cs(1), cs(2))
        Catch ex As Exception
            DE(ex)
        End Try
    End Function
#Region "Compression"
    ''' <summary>
    ''' Gzips the text through a StreamWriter. The nested Using blocks close the writer first,
    ''' flushing into the gzip stream, and then close the gzip stream, which writes its trailer into
    ''' the memory stream before ToArray copies it. An error returns a single zero byte.
    ''' </summary>
    Private Function CompressData(ByVal text As String) As Byte()
        Try
            Using ms As New System.IO.MemoryStream()
                Using compressedzipStream As New System.IO.Compression.GZipStream(ms, CompressionMode.Compress)
                    Using zipfilewriter As New System.IO.StreamWriter(compressedzipStream)
                        zipfilewriter.Write(text)
                    End Using
                End Using
                Return ms.ToArray()
            End Using
        Catch ex As Exception
            DE(ex)
            Return New Byte() {0}
        End Try
    End Function
    ''' <summary>
    ''' Decompresses gzip bytes to text. If the bytes are not gzip data, the exception path reads
    ''' them as plain UTF-8 instead, so uncompressed content still displays. An empty string is
    ''' returned only if that also fails.
    ''' </summary>
    Private Function DecompressBytes(ByVal bytes() As Byte) As String
        Try
            Using GZInputStream As New MemoryStream(bytes)
                Using UncompressedzipStream As New System.IO.Compression.GZipStream(GZInputStream, System.IO.Compression.CompressionMode.Decompress)
                    Using zipfilereader As New System.IO.StreamReader(UncompressedzipStream)
                        Return zipfilereader.ReadToEnd()
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Try
                Dim ENC As New UTF8Encoding
                Return ENC.GetString(bytes)
            Catch ex1 As Exception
                DE(ex)
                Return ""
            End Try
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Records the view, freezes window redrawing for the duration of the change, plays the next
    ''' flip sound for every view except the two outer covers, then shows and hides panels for that
    ''' view. Redrawing is released both at the end and in the catch, so an error does not leave the
    ''' window frozen.
    ''' </summary>
    Private Sub Showpage(ByVal ptype As PageType)
        Try
            CurrentPage = ptype
            LockWindowUpdate(Handle)
            If ptype <> PageType.FrontCover And ptype <> PageType.BackCover AndAlso CanSound Then
                ' SoundPlayer.Play plays on another thread and returns at once. The index wraps
                ' after the third sound.
                FlipPlayers(soundno).Play()
                soundno += 1
                If soundno >= 3 Then soundno = 0
            End If
            Select Case ptype
                ' On the front cover the left desk panel is hidden and the right one shown; the
                ' back cover does the reverse.
                Case PageType.FrontCover
                    pnlMain.Hide()
                    pnlLeft.Hide()
                    pnlShelf.Hide()
                    lblPublished.Hide()
                    pnlRight.Show()
                    lblBackCoverDetails.Hide()
                    pnlCover.Dock = DockStyle.Fill
                    pnlCover.BringToFront()
                    pnlCover.BackgroundImage = ParameterList(Parameters.FrontCover).Value
                    pnlCover.BackgroundImageLayout = ImageLayout.Stretch
                    If ParameterList(Parameters.SHOWTITLESOUTER).Value = "Y" Then
                        lblTitle.Font = ParameterList(Parameters.COVERTITLEFONT).Value
                        lblSubTitle.Font = ParameterList(Parameters.COVERSUBTITLEFONT).Value
                        lblTitle.ForeColor = ParameterList(Parameters.COVERTITLECOLOR).Value
                        lblSubTitle.ForeColor = ParameterList(Parameters.COVERSUBTITLECOLOR).Value
                        lblAuthor.Font = ParameterList(Parameters.COVERSUBTITLEFONT).Value
                        lblAuthor.ForeColor = ParameterList(Parameters.COVERSUBTITLECOLOR).Value
                        lblTitle.Show()
                        lblSubTitle.Show()
                        lblAuthor.Show()
                    Else
                        lblTitle.Hide()
                        lblSubTitle.Hide()
                        lblAuthor.Hide()
                    End If
                    pnlCover.Show()
                ' The inner front cover sets the label texts again from Primary and also shows the
                ' publish line.
                Case PageType.FrontInner
                    pnlMain.Hide()
                    pnlShelf.Hide()
                    pnlAckTOC.Hide()
                    pnlLeft.Show()
                    pnlRight.Show()
                    lblBackCoverDetails.Hide()
                    pnlCover.Dock = DockStyle.Fill
                    pnlCover.BringToFront()
                    pnlCover.BackgroundImage = ParameterList(Parameters.FRONTINNER).Value
                    pnlCover.BackgroundImageLayout = ImageLayout.Stretch
                    If ParameterList(Parameters.SHOWTITLESINNER).Value = "Y" Then
                        lblTitle.Font = ParameterList(Parameters.INNERCOVERTITLEFONT).Value
                        lblSubTitle.Font = ParameterList(Parameters.INNERCOVERSUBTITLEFONT).Value
                        lblTitle.ForeColor = ParameterList(Parameters.INNERCOVERTITLECOLOR).Value
                        lblSubTitle.ForeColor = ParameterList(Parameters.INNERCOVERSUBTITLECOLOR).Value
                        lblAuthor.Font = ParameterList(Parameters.INNERCOVERSUBTITLEFONT).Value
                        lblAuthor.ForeColor = ParameterList(Parameters.INNERCOVERSUBTITLECOLOR).Value
                        lblTitle.Text = Primary(PrimaryData.Title)
                        lblSubTitle.Text = Primary(PrimaryData.SubTitle)
                        lblAuthor.Text = "by " & Primary(PrimaryData.Author)
                        lblTitle.Show()
                        lblSubTitle.Show()
                        lblAuthor.Show()
                    Else
                        lblTitle.Hide()
                        lblSubTitle.Hide()
                        lblAuthor.Hide()
                    End If
                    pnlCover.Show()
                    lblPublished.Show()
                ' The acknowledgements text is loaded only when its flag is "Y". The contents list
                ' is shown either way.
                Case PageType.Acknowledgements
                    pnlMain.Hide()
                    pnlShelf.Hide()
                    pnlLeft.Show()
                    pnlRight.Show()
                    pnlCover.Hide()
                    pnlAckTOC.Dock = DockStyle.Fill
                    pnlAckTOC.BringToFront()
                    If ParameterList(Parameters.ShowAcknowledgements).Value = "Y" Then
                        rtbAck.Show()
                        rtbAck.Rtf = ParameterList(Parameters.Acknowledgements).Value
                    Else
                        rtbAck.Hide()
                    End If
                    lstToc.Show()
                    pnlAckTOC.Show()
                ' The layout is recomputed first so LoadPage and SetDynamicContent work with
                ' current sizes. The label texts are set before SetDynamicContent positions the
                ' labels, and the bookmark marker is raised last so it stays above the text boxes.
                Case PageType.InnerPage
                    Reader_Resize(Nothing, Nothing)
                    pnlAckTOC.Hide()
                    pnlShelf.Hide()
                    pnlCover.Hide()
                    pnlLeft.Show()
                    pnlRight.Show()
                    pnlMain.Dock = DockStyle.Fill
                    pnlMain.BringToFront()
                    LoadPage(CurrentPageno)
                    rtbLeft.BringToFront()
                    rtbRight.BringToFront()
                    SetDynamicContent()
                    lblPageBookmark.BringToFront()
                    pnlMain.Show()
                Case PageType.BackInner
                    pnlShelf.Hide()
                    pnlMain.Hide()
                    pnlLeft.Show()
                    pnlRight.Show()
                    lblBackCoverDetails.Hide()
                    lblTitle.Hide()
                    lblSubTitle.Hide()
                    lblAuthor.Hide()
                    lblPublished.Hide()
                    pnlCover.Dock = DockStyle.Fill
                    pnlCover.BringToFront()
                    pnlCover.BackgroundImage = ParameterList(Parameters.BACKINNER).Value
                    pnlCover.BackgroundImageLayout = ImageLayout.Stretch
                    pnlCover.BringToFront()
                    pnlCover.Show()
                    pnlAckTOC.Hide()
                Case PageType.BackCover
                    pnlShelf.Hide()
                    pnlMain.Hide()
                    pnlRight.Hide()
                    lblPublished.Hide()
                    pnlLeft.Show()
                    lblBackCoverDetails.Hide()
                    lblTitle.Hide()
                    lblSubTitle.Hide()
                    lblAuthor.Hide()
                    pnlCover.Dock = DockStyle.Fill
                    pnlCover.BringToFront()
                    pnlAckTOC.Hide()
                    pnlCover.BackgroundImage = ParameterList(Parameters.BACKCOVER).Value
                    pnlCover.BackgroundImageLayout = ImageLayout.Stretch
                    If ParameterList(Parameters.SHOWBACKCOVERDETAILS).Value = "Y" Then
                        lblBackCoverDetails.Font = ParameterList(Parameters.BACKCOVERDETAILFONT).Value
                        lblBackCoverDetails.ForeColor = ParameterList(Parameters.BACKCOVERDETAILCOLOR).Value
                        lblBackCoverDetails.Show()
                    End If
                    pnlCover.Show()
            End Select
            LockWindowUpdate(0)
        Catch ex As Exception
            LockWindowUpdate(0)
            DE(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the numbered page from the database
    ''' </summary>
    ''' <param name="PNO"></param>
    ''' <remarks></remarks>
    Private Sub LoadPage(ByVal PNO As Integer)
        Try
            cmRdr.Parameters.Clear()
            ' P1 is the left page and P2 the right page. When P2 is the padding page, only P1's id
            ' goes into the query.
            Dim P1 As Page = PageList(PNO)
            Dim P2 As Page = PageList(PNO + 1)
            Dim t As String
            If P2.PageID = -999 Then
                t = "=@P1"
            Else
                t = " IN(@P1,@P2)"
                cmRdr.Parameters.AddWithValue("@P2", P2.PageID)
            End If
            cmRdr.Parameters.AddWithValue("@P1", P1.PageID)

            ' Sorting by chapter number and chapter page number returns the left page's row before
            ' the right page's, because PageList uses the same order. The first row goes to
            ' rtbLeft and any later row to rtbRight.
            cmRdr.CommandText = "SELECT CONTENT FROM PAGES A,CHAPTERS B WHERE A.ID " & t & " AND A.CHAPTERID=B.ID ORDER BY CHAPTERNO,CHAPTERPAGENO"
            drRdr = cmRdr.ExecuteReader
            Dim ii As Integer

            ' The spine's Tag stores the left page number, which the bookmark menu uses to find
            ' the Page to change.
            pnlMiddle.Tag = P1.PageNo
            ii = 1
            While drRdr.Read
                If ii = 1 Then
                    If drRdr.IsDBNull(0) = False Then
                        rtbLeft.Rtf = DecompressBytes(drRdr(0))
                    Else
                        rtbLeft.Clear()
                    End If
                    ii += 1
                Else
                    If drRdr.IsDBNull(0) = False Then
                        rtbRight.Rtf = DecompressBytes(drRdr(0))
                    Else
                        rtbRight.Clear()
                    End If
                End If
            End While
            drRdr.Close()
            ' The bookmark marker reflects the left page only.
            If P1.BookMarked Then
                lblPageBookmark.Show()
            Else
                lblPageBookmark.Hide()
            End If
            lblChapterNameLeft.Text = P1.ChapterName
            lblChapterNameRight.Text = IIf(P2.PageID = -999, P1.ChapterName, P2.ChapterName)
            lblChapterNoLeft.Text = P1.ChapterNo
            lblChapterNoRight.Text = IIf(P2.PageID = -999, P1.ChapterNo, P2.ChapterNo)

            lblLeftPageNo.Text = P1.PageNo
            ' Runs only when a header label is enabled. On a chapter's first page its header
            ' labels are hidden and the DontDraw flag is set, so that side's paint handler erases
            ' or skips the rule. Invalidate makes both headers repaint with the new flags.
            If ParameterList(Parameters.SHOWCHAPTER).Value = "Y" Or ParameterList(Parameters.SHOWCHAPTERNO).Value = "Y" Then
                If P1.ChapterStart Then
                    lblChapterNameLeft.Hide()
                    lblChapterNoLeft.Hide()
                    DontDrawLeft = True
                Else
                    DontDrawLeft = False
                    lblChapterNameLeft.Visible = ParameterList(Parameters.SHOWCHAPTER).Value = "Y"
                    lblChapterNoLeft.Visible = ParameterList(Parameters.SHOWCHAPTERNO).Value = "Y"
                End If
                If P2.ChapterStart Then
                    DontDrawRight = True
                    lblChapterNameRight.Hide()
                    lblChapterNoRight.Hide()
                Else
                    DontDrawRight = False
                    lblChapterNameRight.Visible = ParameterList(Parameters.SHOWCHAPTER).Value = "Y"
                    lblChapterNoRight.Visible = ParameterList(Parameters.SHOWCHAPTERNO).Value = "Y"
                End If
                pnlLeftTop.Invalidate()
                pnlRightTop.Invalidate()
            End If
            ' No row comes back for the padding page, so the right box is cleared here. Its number
            ' is the left page plus one: for a last spread starting at 5, the right footer reads
            ' 6.
            If P2.PageID = -999 Then rtbRight.Clear()
            lblRightPageNo.Text = IIf(P2.PageID = -999, P1.PageNo + 1, P2.PageNo)
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Moves to the next view in the fixed order, and from the back cover wraps to the front cover.
    ''' On inner pages it advances by 2 while PageList has a key beyond the right page. With 6
    ''' pages, 3 moves to 5; at 5 the test 6 &gt; 6 fails and the back inner view follows.
    ''' </summary>
    Private Sub lblNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblNext.Click
        Select Case CurrentPage
            Case PageType.FrontCover
                Showpage(PageType.FrontInner)
            Case PageType.FrontInner
                Showpage(PageType.Acknowledgements)
            Case PageType.Acknowledgements
                If PageList.Count >= 1 Then
                    CurrentPageno = 1
                    Showpage(PageType.InnerPage)
                Else
                    Showpage(PageType.BackInner)
                End If
            Case PageType.InnerPage
                If PageList.Count > (CurrentPageno + 1) Then
                    CurrentPageno += 2
                    Showpage(PageType.InnerPage)
                Else
                    Showpage(PageType.BackInner)
                End If
            Case PageType.BackCover
                Showpage(PageType.FrontCover)
            Case PageType.BackInner
                Showpage(PageType.BackCover)
        End Select
    End Sub
    ''' <summary>
    ''' Reverse of lblNext_Click; the front cover wraps to the back cover. The first spread (page 1)
    ''' goes back to acknowledgements. From the back inner view, the last spread starts at Count-1:
    ''' 6 pages give page 5, which is odd because LoadChapters pads the count to even.
    ''' </summary>
    Private Sub lblBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBack.Click
        Select Case CurrentPage
            Case PageType.FrontCover
                Showpage(PageType.BackCover)
            Case PageType.FrontInner
                Showpage(PageType.FrontCover)
            Case PageType.Acknowledgements
                Showpage(PageType.FrontInner)
            Case PageType.InnerPage
                If CurrentPageno <= 2 Then
                    Showpage(PageType.Acknowledgements)
                Else
                    If CurrentPageno > PageList.Count Then
                    Else
                        CurrentPageno -= 2
                        Showpage(PageType.InnerPage)
                    End If
                End If
            Case PageType.BackCover
                Showpage(PageType.BackInner)
            Case PageType.BackInner
                If PageList.Count = 0 Then
                    Showpage(PageType.Acknowledgements)
                Else
                    CurrentPageno = PageList.Count - 1
                    Showpage(PageType.InnerPage)
                End If
        End Select
    End Sub
    Private Sub pnlLeftStack_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlLeftStack.Paint
        If IsInitialized = False Then Return
        e.Graphics.DrawLine(Pens.Black, 0, 0, 0, pnlLeftStack.Height)
        e.Graphics.DrawLine(Pens.Black, 2, 0, 2, pnlLeftStack.Height)
        e.Graphics.DrawLine(Pens.Black, 4, 0, 4, pnlLeftStack.Height)
        e.Graphics.DrawLine(LinePen, 0, pnlLeftStack.Height - 1, pnlLeftStack.Width, pnlLeftStack.Height - 1)

    End Sub
    ''' <summary>
    ''' The right strip draws its page-edge lines at x 2 and 4 only, then its bottom rule.
    ''' </summary>
    Private Sub pnlRightStack_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlRightStack.Paint
        If IsInitialized = False Then Return
        e.Graphics.DrawLine(Pens.Black, 2, 0, 2, pnlRightStack.Height)
        e.Graphics.DrawLine(Pens.Black, 4, 0, 4, pnlRightStack.Height)
        e.Graphics.DrawLine(LinePen, 0, pnlRightStack.Height - 1, pnlRightStack.Width, pnlRightStack.Height - 1)
    End Sub
    Private Sub pnlLeftStack2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlLeftStack2.Paint
        If IsInitialized = False Then Return
        e.Graphics.DrawLine(Pens.Black, 0, 0, 0, pnlLeftStack2.Height)
        e.Graphics.DrawLine(Pens.Black, 2, 0, 2, pnlLeftStack2.Height)
        e.Graphics.DrawLine(Pens.Black, 4, 0, 4, pnlLeftStack2.Height)
        e.Graphics.DrawLine(LinePen, 0, pnlLeftStack2.Height - 1, pnlLeftStack2.Width, pnlLeftStack2.Height - 1)
    End Sub
    Private Sub pnlRightStack2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlRightStack2.Paint
        If IsInitialized = False Then Return
        e.Graphics.DrawLine(Pens.Black, 2, 0, 2, pnlRightStack2.Height)
        e.Graphics.DrawLine(Pens.Black, 4, 0, 4, pnlRightStack2.Height)
        e.Graphics.DrawLine(LinePen, 0, pnlRightStack2.Height - 1, pnlRightStack2.Width, pnlRightStack2.Height - 1)
    End Sub

    ''' <summary>
    ''' The rule below the text, inset 10 pixels from each side, is optional. The bottom-edge line
    ''' is always drawn.
    ''' </summary>
    Private Sub pnlBottomLeft_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlBottomLeft.Paint
        If IsInitialized = False Then Return
        If ParameterList(Parameters.DRAWBOTTOMLINE).Value = "Y" Then
            e.Graphics.DrawLine(LinePen, 10, 2, pnlBottomLeft.Width - 10, 2)
        End If
        e.Graphics.DrawLine(LinePen, 0, pnlBottomLeft.Height - 1, pnlBottomLeft.Width, pnlBottomLeft.Height - 1)
    End Sub
    Private Sub pnlRightBottom_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlRightBottom.Paint
        If IsInitialized = False Then Return
        If ParameterList(Parameters.DRAWBOTTOMLINE).Value = "Y" Then
            e.Graphics.DrawLine(LinePen, 10, 2, pnlRightBottom.Width - 10, 2)
        End If
        e.Graphics.DrawLine(LinePen, 0, pnlRightBottom.Height - 1, pnlRightBottom.Width, pnlRightBottom.Height - 1)
    End Sub
    ''' <summary>
    ''' Set by LoadPage when that side's page starts a chapter, so its header rule is not shown.
    ''' </summary>
    Private DontDrawLeft As Boolean
    Private DontDrawRight As Boolean
    ''' <summary>
    ''' The left header paints its rule in the page colour instead of skipping it, covering any rule
    ''' drawn earlier on that side.
    ''' </summary>
    Private Sub pnlLeftTop_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlLeftTop.Paint
        If IsInitialized = False Then Return
        If ParameterList(Parameters.DRAWTOPLINE).Value = "Y" Then
            If DontDrawLeft = True Then
                e.Graphics.DrawLine(ErasePen, 10, pnlLeftTop.Height - 2, pnlLeftTop.Width - 10, pnlLeftTop.Height - 2)
            Else
                e.Graphics.DrawLine(LinePen, 10, pnlLeftTop.Height - 2, pnlLeftTop.Width - 10, pnlLeftTop.Height - 2)
            End If
        End If
    End Sub
    Private Sub pnlRightTop_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlRightTop.Paint
        If IsInitialized = False Then Return
        If ParameterList(Parameters.DRAWTOPLINE).Value = "Y" Then
            If DontDrawRight = True Then Return
            e.Graphics.DrawLine(LinePen, 10, pnlRightTop.Height - 2, pnlRightTop.Width - 10, pnlRightTop.Height - 2)
        End If
    End Sub

    Private Sub pnlMiddle_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlMiddle.Paint
        If IsInitialized = False Then Return
        e.Graphics.DrawLine(LinePen, 0, pnlMiddle.Height - 1, pnlMiddle.Width, pnlMiddle.Height - 1)
    End Sub

    ''' <summary>
    ''' Close raises FormClosing, which saves bookmarks and releases the database; Dispose then
    ''' frees the form.
    ''' </summary>
    Private Sub lblExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblExit.Click
        Close()
        Dispose()
    End Sub
    Private Sub lblMinimize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMinimize.Click
        On Error Resume Next
        WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' The table of contents lives on the acknowledgements view, so this is how the contents are
    ''' reached.
    ''' </summary>
    Private Sub lblChapter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblChapter.Click
        Showpage(PageType.Acknowledgements)
    End Sub
    ''' <summary>
    ''' The typed text is converted to Integer implicitly, and GotoPage moves an even number to the
    ''' odd page before it.
    ''' </summary>
    Private Sub lblGoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblGoto.Click
        Dim GF As New GotoForm(Me)
        If GF.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            GotoPage(GF.txtGoto.Text)
        End If
    End Sub
    ''' <summary>
    ''' A single click on an entry jumps to its spread.
    ''' </summary>
    Private Sub lstToc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstToc.Click
        Try
            If lstToc.SelectedItems.Count = 0 Then Return
            ' The second column holds the page number. An even number moves to the odd page before
            ' it, as in GotoPage.
            Dim tpageno As Integer = lstToc.SelectedItems(0).SubItems(1).Text
            If tpageno Mod 2 = 1 Then
                CurrentPageno = tpageno
            Else
                CurrentPageno = (tpageno - 1)
            End If
            Showpage(PageType.InnerPage)
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub
    Private Sub pnlBottomLeftAck_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlBottomLeftAck.Paint
        If IsInitialized = False Then Return
        e.Graphics.DrawLine(LinePen, 0, pnlBottomLeftAck.Height - 1, pnlBottomLeftAck.Width, pnlBottomLeftAck.Height - 1)
    End Sub
    Private Sub pnlBottomRightAck_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlBottomRightAck.Paint
        If IsInitialized = False Then Return
        e.Graphics.DrawLine(LinePen, 0, pnlBottomRightAck.Height - 1, pnlBottomRightAck.Width, pnlBottomRightAck.Height - 1)
    End Sub
    Private Sub pnlMiddleAck_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlMiddleAck.Paint
        If IsInitialized = False Then Return
        e.Graphics.DrawLine(LinePen, 0, pnlMiddleAck.Height - 1, pnlMiddleAck.Width, pnlMiddleAck.Height - 1)
    End Sub
    ''' <summary>
    ''' The index window gets this form as its owner argument and is shown modeless.
    ''' </summary>
    Private Sub lblIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblIndex.Click
        Dim indexForm As New Index(Me)
        indexForm.Show()
    End Sub
    ''' <summary>
    ''' Uses the marker's visibility as the current state and flips the BookMarked flag of the left
    ''' page, whose number LoadPage stored in the spine's Tag. The change stays in memory until the
    ''' book is switched or the form closes.
    ''' </summary>
    Private Sub BookmarkPageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BookmarkPageToolStripMenuItem.Click
        If lblPageBookmark.Visible = False Then
            PageList(pnlMiddle.Tag).BookMarked = True
            lblPageBookmark.Show()
        Else
            PageList(pnlMiddle.Tag).BookMarked = False
            lblPageBookmark.Hide()
        End If
    End Sub
    ''' <summary>
    ''' The menu text follows the marker, so it offers to remove a bookmark that is shown and to add
    ''' one that is not.
    ''' </summary>
    Private Sub ctxBookmark_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxBookmark.Opening
        If lblPageBookmark.Visible = False Then
            BookmarkPageToolStripMenuItem.Text = "Bookmark page"
        Else
            BookmarkPageToolStripMenuItem.Text = "Remove bookmark"
        End If
    End Sub
    Private Sub lblBookmarks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBookmarks.Click
        Dim BM As New BookMarks(Me)
        BM.Show(Me)
    End Sub
    ''' <summary>
    ''' Underlines the contents heading with a 2-pixel pen from the strip's quarter to its
    ''' three-quarter mark: a 400-wide strip gives a line from 100 to 300. The pen is created and
    ''' disposed on each paint.
    ''' </summary>
    Private Sub pnlTopRightAck_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlTopRightAck.Paint
        If IsInitialized = False Then Return
        Using TP As New Pen(CType(ParameterList(Parameters.HEADERFOOTERCOLOR).Value, Color), 2)
            e.Graphics.DrawLine(TP, CInt(pnlTopRightAck.Width / 4), pnlTopRightAck.Height - 2, 3 * CInt(pnlTopRightAck.Width / 4), pnlTopRightAck.Height - 2)
        End Using
    End Sub
    Private Sub lblAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAbout.Click
        AboutBox.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' Hides every book view, the desk panels and the control bar, then fills the shelf from disk.
    ''' </summary>
    Private Sub butShowshelf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butShowshelf.Click
        pnlShelf.BringToFront()
        pnlShelf.Show()
        pnlMain.Hide()
        pnlCover.Hide()
        pnlAckTOC.Hide()
        pnlLeft.Hide()
        pnlRight.Hide()
        pnlTopControls.Hide()
        LoadKoobs()
    End Sub
    ''' <summary>
    ''' Lists every .koob file in the book folder. Each file gets its own connection. Its THUMBNAIL
    ''' image becomes a temp file and a new ImageList entry, and its title and author become the
    ''' item text. A file is added to the list only when it has a PRIMARYDATA row, and the item's
    ''' Tag holds its path for the double-click handler.
    ''' </summary>
    Private Sub LoadKoobs()
        Try
            ListView1.Items.Clear()
            Dim fsl() As String = IO.Directory.GetFiles(KOOBSDIR, "*.koob")
            IO.Directory.CreateDirectory(TEMP_IMAGEDIR)
            TEMP_IMAGEPREFIX = IO.Path.Combine(TEMP_IMAGEDIR, "temp")
            Dim II As Integer
            ' Removes every image except index 0, which stays as the icon for books without a
            ' thumbnail.
            For II = ImageList1.Images.Count - 1 To 1 Step -1
                ImageList1.Images.RemoveAt(II)
            Next

            Dim FX As String
            Dim shelfConn As SQLite.SQLiteConnection
            Dim cmdRDR As SQLite.SQLiteCommand
            Dim drdr As SQLite.SQLiteDataReader
            Dim IMG As Image
            Dim LVI As ListViewItem
            For Each FX In fsl
                shelfConn = New SQLite.SQLiteConnection
                shelfConn.ConnectionString = ConnString.Replace("#FPATH#", FX)
                shelfConn.Open()
                cmdRDR = New SQLite.SQLiteCommand
                cmdRDR.Connection = shelfConn
                cmdRDR.CommandText = "SELECT RICHCONTENT FROM PARAMETERS WHERE PARM='THUMBNAIL'"
                drdr = cmdRDR.ExecuteReader
                LVI = New ListViewItem
                drdr.Read()
                ' HasRows is checked after Read, so a missing THUMBNAIL row or a null value both
                ' fall to the default icon.
                If drdr.HasRows AndAlso drdr.IsDBNull(0) = False Then
                    Dim BYTES As Byte() = drdr(0)
                    Dim TEMPFILE As String = TEMP_IMAGEPREFIX & GETUNIQUEID() & ".png"
                    Dim SW As New StreamWriter(TEMPFILE, False)
                    Dim BW As BinaryWriter = New BinaryWriter(SW.BaseStream)
                    BW.Write(BYTES)
                    SW.Close()
                    SW.Dispose()
                    BW.Close()
                    IMG = Image.FromFile(TEMPFILE)
                    ImageList1.Images.Add(IMG)
                    LVI = New ListViewItem
                    LVI.UseItemStyleForSubItems = True
                    LVI.BackColor = Color.Transparent
                    ' The image just added is the last one in the list, so its index is Count-1.
                    LVI.ImageIndex = ImageList1.Images.Count - 1
                    drdr.Close()
                    LVI.Tag = FX
                Else
                    LVI.ImageIndex = 0
                End If
                drdr.Close()
                cmdRDR.CommandText = "SELECT AUTHOR,TITLE  FROM PRIMARYDATA"
                drdr = cmdRDR.ExecuteReader
                If drdr.Read Then
                    LVI.Text = drdr(1) & ControlChars.Lf & " by " & drdr(0)
                    LVI.Tag = FX
                    ListView1.Items.Add(LVI)
                    drdr.Close()
                Else
                    drdr.Close()
                End If
                cmdRDR.Dispose()
                shelfConn.Close()
            Next
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A new folder is saved to settings at once and the shelf reloads from it.
    ''' </summary>
    Private Sub butKoobDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butKoobDir.Click
        Dim FBD As New FolderBrowserDialog
        With FBD
            .SelectedPath = KOOBSDIR
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                KOOBSDIR = .SelectedPath
                My.Settings.KoobDirectory = KOOBSDIR
                My.Settings.Save()
                LoadKoobs()
            End If
        End With


    End Sub

    ''' <summary>
    ''' Opens the book whose path the shelf stored in the item's Tag.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        Try
            If ListView1.SelectedItems.Count = 0 Then Return
            pnlShelf.Hide()
            InitiateBook(ListView1.SelectedItems(0).Tag)
            SetLabels()
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    Private Sub butClosethis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClosethis.Click
        lblExit_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Mouse position within the pressed panel at mouse-down. The move handlers shift the form by
    ''' how far the pointer has moved from it, so the form follows a drag: pressing at (10,10) and
    ''' moving to (15,12) moves the form 5 right and 2 down. Because the panel moves with the form,
    ''' the pointer ends near (10,10) again.
    ''' </summary>
    Private MyX As Integer
    Private MyY As Integer
    Private Sub pnlShelfBottom_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlShelfBottom.MouseDown
        MyX = e.X
        MyY = e.Y
    End Sub
    Private Sub pnlShelfBottom_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlShelfBottom.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Location = New Point(Me.Left + (e.X - MyX), Me.Top + (e.Y - MyY))
        End If
    End Sub
    Private Sub pnlTopControls_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTopControls.MouseDown
        MyX = e.X
        MyY = e.Y
    End Sub
    Private Sub pnlTopControls_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTopControls.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Location = New Point(Me.Left + (e.X - MyX), Me.Top + (e.Y - MyY))
        End If
    End Sub
    Private Sub pnlCover_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlCover.MouseDown
        MyX = e.X
        MyY = e.Y
    End Sub
    Private Sub pnlCover_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlCover.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Location = New Point(Me.Left + (e.X - MyX), Me.Top + (e.Y - MyY))
        End If
    End Sub
    Private Sub pnlLeft_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlLeft.MouseDown
        MyX = e.X
        MyY = e.Y
    End Sub
    Private Sub pnlLeft_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlLeft.MouseMove

        If e.Button = Windows.Forms.MouseButtons.Left Then
            Location = New Point(Me.Left + (e.X - MyX), Me.Top + (e.Y - MyY))
        End If
    End Sub
    Private Sub pnlRight_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlRight.MouseDown
        MyX = e.X
        MyY = e.Y
    End Sub
    Private Sub pnlRight_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlRight.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Location = New Point(Me.Left + (e.X - MyX), Me.Top + (e.Y - MyY))
        End If
    End Sub
    ''' <summary>
    ''' RichTextBox.RightMargin is the distance from the box's left edge at which lines wrap. A
    ''' 500-wide box with a 40-pixel margin wraps at 460.
    ''' </summary>
    Private Sub rtbLeft_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbLeft.Resize
        On Error Resume Next
        rtbLeft.RightMargin = rtbLeft.Width - LMargin
    End Sub
    Private Sub rtbRight_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbRight.Resize
        On Error Resume Next
        rtbRight.RightMargin = rtbRight.Width - RMargin
    End Sub
    ''' <summary>
    ''' The acknowledgements box always wraps 40 pixels short of its width.
    ''' </summary>
    Private Sub rtbAck_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbAck.Resize
        On Error Resume Next
        rtbAck.RightMargin = rtbAck.Width - 40
    End Sub
    ''' <summary>
    ''' Draws a 1-pixel black frame just inside the form's edge.
    ''' </summary>
    Private Sub Reader_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        On Error Resume Next
        e.Graphics.DrawRectangle(Pens.Black, 1, 1, Width - 2, Height - 2)
    End Sub
    ''' <summary>
    ''' Creates the temp image folder if it is missing; InitiateBook and LoadKoobs also create it
    ''' before writing files.
    ''' </summary>
    Private Sub Reader_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Directory.Exists(TEMP_IMAGEDIR) = False Then MkDir(TEMP_IMAGEDIR)
    End Sub

End Class
