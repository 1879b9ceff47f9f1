Imports System.Reflection

Public Class ReaderTests
    ''' <summary>
    ''' Two chapters whose page ids are not their page numbers: page 1 is id 11, page 2 id 12 and
    ''' page 3 id 10, so the book pads to page 4.
    ''' </summary>
    Private Const Tales As String = "UPDATE PRIMARYDATA SET TITLE='Sea Tales',SUBTITLE='Short stories',AUTHOR='Ann Lee';" &
        "INSERT INTO CHAPTERS(ID,CHAPTERNO,NAME) VALUES(5,1,'Intro'),(6,2,'Middle');" &
        "INSERT INTO PAGES(ID,CHAPTERID,CHAPTERPAGENO,PAGETITLE,TAGS,CONTENT) VALUES" &
        "(10,6,1,'Mid one','b,c',CAST('{\rtf1 three}' AS BLOB)),(11,5,1,'Welcome;Second','a,b',CAST('{\rtf1 one}' AS BLOB))," &
        "(12,5,2,NULL,NULL,CAST('{\rtf1 two}' AS BLOB))"

    ''' <summary>A chapter name holding ":", which bookmark and index entries put before the page number.</summary>
    Private Const ColonInName As String = "UPDATE CHAPTERS SET NAME='Q&A: Tips' WHERE ID=6"

    ''' <summary>
    ''' Each reader is as in a process of its own: a closed one has disposed the shared connection.
    ''' </summary>
    Private Shared Function Open(ByVal book As String) As Reader
        ' KOOBSDIR points the shelf at the book's own folder.
        KOOBSDIR = IO.Path.GetDirectoryName(book)
        cnRdr = Nothing
        Dim rd As New Reader(book)
        rd.Show()
        ' DoEvents lets Load finish before the test reads the reader's state.
        Application.DoEvents()
        Return rd
    End Function

    Private Shared Function Png() As Byte()
        ' A blank 20 by 20 bitmap, encoded as PNG bytes, serves as a thumbnail or strip image.
        Using bmp As New Bitmap(20, 20), ms As New IO.MemoryStream
            bmp.Save(ms, Imaging.ImageFormat.Png)
            Return ms.ToArray
        End Using
    End Function

    ''' <summary>Page content as earlier editors stored it: the whole gzip buffer, zeros after its end too.</summary>
    Private Shared Function Gzip(ByVal text As String) As Byte()
        Using ms As New IO.MemoryStream
            ' The inner Using must end before GetBuffer, so the gzip trailer has been written out.
            Using gz As New IO.Compression.GZipStream(ms, IO.Compression.CompressionMode.Compress), sw As New IO.StreamWriter(gz)
                sw.Write(text)
            End Using
            Return ms.GetBuffer
        End Using
    End Function

    Private Shared Function Shown(ByVal rd As Reader) As String
        Dim page As PageType = Field(rd, "CurrentPage")
        ' Page kinds other than inner pages are named alone; an inner page adds its number, so
        ' page 3 reads InnerPage3.
        Return If(page = PageType.InnerPage, page.ToString & Field(rd, "CurrentPageno"), page.ToString)
    End Function

    <Fact>
    Public Sub ShelfListsBooksOpensOneAndCloses()
        Dim book = MakeBook(Tales)
        Dim folder = IO.Path.GetDirectoryName(book)
        For Each title In {"Hills", "Dales", "Lakes", "Woods"}
            ' MakeBook binds its extra arguments in order: the PNG as @p0 and the title as @p1.
            IO.File.Copy(MakeBook("UPDATE PRIMARYDATA SET TITLE=@p1,AUTHOR='Bo';UPDATE PARAMETERS SET RICHCONTENT=@p0 WHERE PARM='THUMBNAIL'", Png(), title),
                         IO.Path.Combine(folder, title & ".koob"))
        Next
        Dim kept = TEMP_IMAGEDIR
        Dim rd = Open(book)
        ' As in a reader started on its shelf: no book has set the temp folder yet.
        TEMP_IMAGEDIR = IO.Path.Combine(folder, "temp")
        TEMP_IMAGEPREFIX = Nothing
        ' Alt+S opens the shelf, and no message may be shown.
        Assert.Empty(Answering(Sub() Press(rd, Keys.Alt Or Keys.S)))
        Assert.True(rd.pnlShelf.Visible)
        Dim items = rd.ListView1.Items.Cast(Of ListViewItem).OrderBy(Function(i) i.Text).ToList
        ' Each item reads the title, a line feed, then " by " and the author.
        Assert.Equal({"Dales", "Hills", "Lakes", "Sea Tales", "Woods"}, items.Select(Function(i) i.Text.Split(vbLf)(0)))
        Assert.Equal("Sea Tales" & vbLf & " by Ann Lee", items(3).Text)
        ' Exactly one item uses image 0.
        Assert.Equal({0}, items.Select(Function(i) i.ImageIndex).Where(Function(i) i = 0))
        ' One PNG file is written to the temp folder per thumbnail, four in all.
        Assert.Equal(4, IO.Directory.GetFiles(TEMP_IMAGEDIR, "*.png").Length)
        ' After sorting, item 1 is Hills.
        items(1).Selected = True
        DoubleClick(rd.ListView1)
        Assert.False(rd.pnlShelf.Visible)
        Assert.Equal("Hills", rd.lblTitle.Text)
        Assert.Empty(Answering(Sub() Press(rd, Keys.Alt Or Keys.S)))
        ' Opening the shelf again repeats neither items nor images.
        Assert.Equal(5, rd.ListView1.Items.Count)
        Assert.Equal(5, rd.ImageList1.Images.Count)
        ' The temp folder is put back before closing.
        TEMP_IMAGEDIR = kept
        Click(rd.butClosethis)
        Assert.True(rd.IsDisposed)
    End Sub

    <Fact>
    Public Sub OpensOnTheFrontCoverInTheBooksFontsColoursAndSize()
        Dim book = MakeBook(Tales & ";UPDATE PRIMARYDATA SET BOOKSIZE='700,500';" &
            "UPDATE PARAMETERS SET TEXTCONTENT='0,0,255' WHERE PARM='COVERTITLECOLOR';" &
            "UPDATE PARAMETERS SET TEXTCONTENT='Name=Verdana;Size=22;Style=Italic' WHERE PARM='COVERTITLEFONT';" &
            "UPDATE PARAMETERS SET RICHCONTENT=@p0 WHERE PARM IN ('PAGETOPIMAGE','PAGEBOTTOMIMAGE')", Png())
        Using rd = Open(book)
            Assert.Equal("FrontCover", Shown(rd))
            ' The cover labels take the book's title, subtitle and author, the author after "by ".
            Assert.Equal({"Sea Tales", "Short stories", "by Ann Lee"}, {rd.lblTitle.Text, rd.lblSubTitle.Text, rd.lblAuthor.Text})
            ' COVERTITLECOLOR 0,0,255 becomes pure blue, COVERTITLEFONT gives 22 point italic, and
            ' BOOKSIZE 700,500 sets the window size.
            Assert.Equal(Color.FromArgb(0, 0, 255), rd.lblTitle.ForeColor)
            Assert.Equal(22, rd.lblTitle.Font.SizeInPoints)
            Assert.True(rd.lblTitle.Font.Italic)
            Assert.Equal(New Size(700, 500), rd.Size)
            ' All four header and footer strips get a picture from PAGETOPIMAGE or
            ' PAGEBOTTOMIMAGE.
            For Each strip In {rd.pnlLeftTop, rd.pnlRightTop, rd.pnlBottomLeft, rd.pnlRightBottom}
                Assert.NotNull(strip.BackgroundImage)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub RefusesBooksItCannotRead()
        Dim rd As Reader = Nothing
        cnRdr = Nothing
        ' With no PRIMARYDATA row, the constructor reports an invalid Koob and disposes the form.
        Assert.Contains("This is not a valid Koob", Answering(Sub() rd = New Reader(MakeBook("DELETE FROM PRIMARYDATA"))))
        Assert.True(rd.IsDisposed)
        Dim said = Answering(Sub() rd = Open(MakeBook("UPDATE PRIMARYDATA SET DBVERSION='9.9'")))
        ' An unknown DBVERSION is named in the message, and the reader falls back to the shelf.
        Assert.StartsWith("The database version is 9.9 ", said.Single)
        Assert.True(rd.pnlShelf.Visible)
        rd.Dispose()
        said = Answering(Sub() rd = Open(MakeBook("DELETE FROM PARAMETERS WHERE PARM='GOTOIMAGE'")))
        ' A missing parameter row is named in the message, and again the shelf is shown.
        Assert.Equal("The book has missing GOTOIMAGE parameter entry. so exiting", said.Single)
        Assert.True(rd.pnlShelf.Visible)
        rd.Dispose()
    End Sub

    <Fact>
    Public Sub NextAndBackWalkTheWholeBookRound()
        Using rd = Open(MakeBook(Tales))
            Dim seen As New List(Of String)
            For i = 1 To 7
                ' Odd steps press an arrow key and even ones click the label, so both routes are
                ' walked.
                If i Mod 2 = 0 Then Click(rd.lblNext) Else Press(rd, Keys.Right)
                seen.Add(Shown(rd))
            Next
            ' Seven steps from the front cover: two front pages, spreads 1-2 and 3-4, two back
            ' pages, then round to the front cover.
            Assert.Equal({"FrontInner", "Acknowledgements", "InnerPage1", "InnerPage3", "BackInner", "BackCover", "FrontCover"}, seen)
            seen.Clear()
            For i = 1 To 6
                If i Mod 2 = 0 Then Click(rd.lblBack) Else Press(rd, Keys.Left)
                seen.Add(Shown(rd))
            Next
            ' Going back from the front cover wraps to the back cover and retraces the same order.
            Assert.Equal({"BackCover", "BackInner", "InnerPage3", "InnerPage1", "Acknowledgements", "FrontInner"}, seen)
        End Using
    End Sub

    <Fact>
    Public Sub SpreadsShowTheirPagesAndPadAnOddCount()
        ' Page id 12 holds gzip data with zeros after it while the others hold plain RTF, and both
        ' must read.
        Using rd = Open(MakeBook(Tales & ";UPDATE PAGES SET CONTENT=@p0 WHERE ID=12", Gzip("{\rtf1 two}")))
            rd.GotoPage(2)
            ' Spread 1 puts page 1 on the left and page 2 on the right; the right chapter label
            ' shows Intro.
            Assert.Equal({"1", "2", "one", "two", "Intro"}, {rd.lblLeftPageNo.Text, rd.lblRightPageNo.Text, rd.rtbLeft.Text.Trim, rd.rtbRight.Text.Trim, rd.lblChapterNameRight.Text})
            rd.GotoPage(3)
            ' Page 3 is the last, so its spread pads with an empty page 4; the left chapter label
            ' shows Middle.
            Assert.Equal({"3", "4", "three", "", "Middle"}, {rd.lblLeftPageNo.Text, rd.lblRightPageNo.Text, rd.rtbLeft.Text.Trim, rd.rtbRight.Text.Trim, rd.lblChapterNameLeft.Text})
        End Using
    End Sub

    <Fact>
    Public Sub PageNumbersAndChapterLabelsShowOnlyWhenTheirFlagIsY()
        For Each flags In {"NYN", "YNY"}
            Dim sql = ";UPDATE PARAMETERS SET TEXTCONTENT=@p0 WHERE PARM='SHOWPAGENO';UPDATE PARAMETERS SET TEXTCONTENT=@p1 WHERE PARM='SHOWCHAPTER';" &
                "UPDATE PARAMETERS SET TEXTCONTENT=@p2 WHERE PARM='SHOWCHAPTERNO'"
            ' The flags bind as @p0 to @p2, one character each, in SHOWPAGENO, SHOWCHAPTER,
            ' SHOWCHAPTERNO order; each label must be visible exactly where its flag is Y.
            Using rd = Open(MakeBook(Tales & sql, CStr(flags(0)), CStr(flags(1)), CStr(flags(2))))
                rd.GotoPage(1)
                Dim seen = {rd.lblLeftPageNo, rd.lblChapterNameRight, rd.lblChapterNoRight}.Select(Function(l) If(l.Visible, "Y", "N"))
                Assert.Equal(flags, String.Concat(seen))
                ' On the first spread, the left chapter labels stay hidden whatever the flags.
                Assert.False(rd.lblChapterNameLeft.Visible Or rd.lblChapterNoLeft.Visible)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub RuleUnderTheHeaderIsRedrawnOnEachSpread()
        Using rd = Open(MakeBook("INSERT INTO CHAPTERS(ID,CHAPTERNO,NAME) VALUES(1,1,'A'),(2,2,'B');" &
                                 "INSERT INTO PAGES(ID,CHAPTERID,CHAPTERPAGENO) VALUES(1,1,1),(2,2,1),(3,2,2),(4,2,3)"))
            rd.GotoPage(1)
            Application.DoEvents()
            Dim ruled As New List(Of Control)
            For Each strip In {rd.pnlLeftTop, rd.pnlRightTop}
                ' A strip counts as redrawn when its clip rectangle covers the point at x 20, two
                ' pixels above its bottom edge.
                AddHandler strip.Paint, Sub(s, e) If e.ClipRectangle.Contains(20, strip.Height - 2) Then ruled.Add(s)
            Next
            Press(rd, Keys.Right)
            Assert.Equal("InnerPage3", Shown(rd))
            ' After the move, both top strips must have repainted there, listed left then right.
            Assert.Equal({rd.pnlLeftTop, rd.pnlRightTop}, ruled.Distinct.OrderBy(Function(c) c.Left))
        End Using
    End Sub

    <Fact>
    Public Sub TableOfContentsNumbersEachTitleAndOpensItsSpread()
        Using rd = Open(MakeBook(Tales))
            ' Alt+C turns to the Acknowledgements page, where the contents list is.
            Press(rd, Keys.Alt Or Keys.C)
            Assert.Equal("Acknowledgements", Shown(rd))
            ' Chapters are numbered 1. and 2. and titles chapter.n; a page title holding ";" gives
            ' two entries, and page 12, with no title, gives none.
            Assert.Equal({"1. Intro", "      1.1 Welcome", "      1.2 Second", "2. Middle", "      2.1 Mid one"},
                         rd.lstToc.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            ' Item 4 is Mid one on page 3, so the click opens spread 3-4.
            rd.lstToc.Items(4).Selected = True
            Click(rd.lstToc)
            Assert.Equal("InnerPage3", Shown(rd))
        End Using
    End Sub

    <Fact>
    Public Sub GotoRefusesWhatIsNoPageOfTheBook()
        Using rd = Open(MakeBook(Tales)), gf As New GotoForm(rd)
            gf.Show()
            ' 0 is below the first page, 5 is past the padded page 4, and x is not a number.
            For Each bad In {"0", "5", "x"}
                gf.txtGoto.Text = bad
                Assert.Equal({"Page number should be in between the existing pages"}, Answering(Sub() gf.OK_Button.PerformClick()))
                ' DialogResult stays None, so the dialog stays open for another try.
                Assert.Equal(DialogResult.None, gf.DialogResult)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub GotoOpensTheSpreadHoldingThePage()
        ' Page id 13 makes Middle two pages long, so page 4 is a real page.
        Using rd = Open(MakeBook(Tales & ";INSERT INTO PAGES(ID,CHAPTERID,CHAPTERPAGENO) VALUES(13,6,2)"))
            Dim said = Answering(Sub() Press(rd, Keys.Alt Or Keys.G),
                                 Sub(f)
                                     CType(f, GotoForm).txtGoto.Text = "4"
                                     CType(f, GotoForm).OK_Button.PerformClick()
                                 End Sub)
            Assert.Empty(said)
            Assert.Equal("InnerPage3", Shown(rd))
            Assert.Equal("4", rd.lblRightPageNo.Text)
        End Using
    End Sub

    <Fact>
    Public Sub BookmarksAreMarkedListedOpenedAndKeptAcrossAReopen()
        Dim book = MakeBook(Tales & ";" & ColonInName)
        Using rd = Open(book)
            rd.GotoPage(3)
            ' Page 3 is page id 10, which the row written on exit must hold.
            rd.BookmarkPageToolStripMenuItem.PerformClick()
            Assert.True(rd.lblPageBookmark.Visible)
            rd.GotoPage(1)
            Assert.False(rd.lblPageBookmark.Visible)
            ' Alt+X closes the reader and writes its bookmarks to the book.
            Press(rd, Keys.Alt Or Keys.X)
        End Using
        Assert.Equal(10L, Query(book, "SELECT PAGEID FROM BOOKMARKS"))
        Using rd = Open(book)
            Press(rd, Keys.Alt Or Keys.B)
            Dim bm = Application.OpenForms.OfType(Of BookMarks).Single
            ' Entries read as the chapter name, " : ", then Page- and the number; the colon in the
            ' name stays as it is.
            Assert.Equal({"Q&A: Tips : Page-3"}, bm.lstBookmarks.Items.Cast(Of String))
            bm.lstBookmarks.SelectedIndex = 0
            Application.DoEvents()
            Assert.Equal("InnerPage3", Shown(rd))
            Assert.True(rd.lblPageBookmark.Visible)
            ' Marking a bookmarked page again removes the mark.
            rd.BookmarkPageToolStripMenuItem.PerformClick()
            Assert.False(rd.lblPageBookmark.Visible)
            bm.Close()
            ' Opening a book from the shelf first writes back the bookmarks of the open one.
            Press(rd, Keys.Alt Or Keys.S)
            rd.ListView1.Items(0).Selected = True
            DoubleClick(rd.ListView1)
            Assert.Equal(0L, Query(book, "SELECT COUNT(*) FROM BOOKMARKS"))
        End Using
    End Sub

    <Fact>
    Public Sub IndexListsEachTagOnceAndOpensItsPages()
        Using rd = Open(MakeBook(Tales & ";" & ColonInName))
            Press(rd, Keys.Alt Or Keys.I)
            Dim ix = Application.OpenForms.OfType(Of Index).Single
            ' Tags from "a,b", "b,c" and a NULL come out sorted and once each.
            Assert.Equal({"a", "b", "c"}, ix.lstTags.Items.Cast(Of String))
            ix.txtSearch.Text = "B"
            ' Search ignores case: B selects b, at index 1.
            Assert.Equal(1, ix.lstTags.SelectedIndex)
            DoubleClick(ix.lstTags)
            ' Pages tagged b are page 1 of Intro and page 3 of the chapter whose name holds a
            ' colon.
            Assert.Equal({"Intro : Page-1", "Q&A: Tips : Page-3"}, ix.lstPages.Items.Cast(Of String))
            ix.lstPages.SelectedIndex = 1
            DoubleClick(ix.lstPages)
            Assert.Equal("InnerPage3", Shown(rd))
            ' Escape closes and disposes the index.
            Press(ix, Keys.Escape)
            Assert.True(ix.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub AboutDragAndExit()
        Dim rd = Open(MakeBook(Tales & ";UPDATE PRIMARYDATA SET PUBLISHDATE='2025-03-04'"))
        Dim texts As String() = Nothing
        Answering(Sub() Press(rd, Keys.Alt Or Keys.A),
                  Sub(f)
                      Dim ab = CType(f, AboutBox)
                      texts = {ab.lblAuthor.Text, ab.lblCreatedby.Text, ab.lblDBVersion.Text, ab.lblPublishDate.Text, ab.lblAppName.Text}
                      ab.Close()
                  End Sub)
        ' The publish date is shown as day, abbreviated month name and four-digit year.
        Assert.Equal({"Author :Ann Lee", "Created by :Koober  V:1.0", "Koob DB V:0.1", "Publish date:04-Mar-2025", "KoobReader"}, texts)
        Dim before = rd.Location
        Dim mouse = GetType(Control).GetMethods(BindingFlags.NonPublic Or BindingFlags.Instance)
        ' OnMouseDown and OnMouseMove are protected, so they are called by reflection: a press at
        ' x 10 and a move to x 14 with the left button held must drag the window 4 pixels to the
        ' right.
        mouse.First(Function(m) m.Name = "OnMouseDown").Invoke(rd.pnlTopControls, {New MouseEventArgs(MouseButtons.Left, 1, 10, 5, 0)})
        mouse.First(Function(m) m.Name = "OnMouseMove").Invoke(rd.pnlTopControls, {New MouseEventArgs(MouseButtons.Left, 0, 14, 5, 0)})
        Assert.Equal(before.X + 4, rd.Location.X)
        Press(rd, Keys.Alt Or Keys.X)
        Assert.True(rd.IsDisposed)
    End Sub
End Class
