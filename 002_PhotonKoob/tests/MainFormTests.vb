''' <summary>
''' Drives the editor form end to end through its controls, as a user would: each test builds a
''' koobs folder or book from the template and points the saved KOOBDIR setting at it. It then
''' clicks buttons, menu items and tree nodes. Results are checked both on the form and in the book
''' file through Query, using the path kept in the selected book node's Tag. Dialogs and message
''' boxes go through Answering, whose callbacks fill in file, password, font and colour forms and
''' whose returned list holds the messages shown. Clearing the book selection and selecting the node
''' again reloads the form from the file, which is how saved values are shown to come back.
''' </summary>
Public Class MainFormTests
    ''' <summary>
    ''' The editor on a koobs folder of its own, holding the given books made from the template.
    ''' </summary>
    Private Shared Function Open(ByVal ParamArray names() As String) As MainForm
        ' Each call gets its own folder under the temp path, named by a GUID in N format (32 hex
        ' digits, no dashes), so books from earlier tests are not listed.
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath, "koobtests", Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(folder)
        For Each n In names
            ' Every named book is a copy of a MakeBook result with no extra SQL, so all start with
            ' the template's contents.
            IO.File.Copy(MakeBook(""), IO.Path.Combine(folder, n & ".koob"))
        Next
        ' The setting is saved before the form is built, so the form shown next lists this folder.
        SaveSetting("Koober", "Settings", "KOOBDIR", folder)
        Dim mf As New MainForm
        mf.Show()
        ' DoEvents lets Load and any queued painting run before the test touches the form.
        Application.DoEvents()
        Return mf
    End Function

    Private Shared Function OpenBook(ByVal name As String, Optional ByVal sql As String = "") As MainForm
        Dim mf = Open(name)
        ' The SQL runs on the file before its node is selected, so the form loads the changed
        ' data.
        If sql <> "" Then Query(IO.Path.Combine(CURRENTKOOBDIR, name & ".koob"), sql)
        ' Clearing the selection first makes the next assignment a real change, so the selection
        ' handler runs even if that book was already selected.
        mf.tvwMain.SelectedNode = Nothing
        mf.tvwMain.SelectedNode = mf.tvwMain.Nodes(name)
        Return mf
    End Function

    Private Shared Function Book(ByVal mf As MainForm) As String
        ' The node's Tag holds the full path of the book file, which Query and GetDirectoryName
        ' take.
        Return mf.tvwMain.SelectedNode.Tag
    End Function

    ''' <summary>The controls inside c, at any depth.</summary>
    Private Shared Function All(ByVal c As Control) As IEnumerable(Of Control)
        ' Pre-order walk: each child comes before its own descendants, then the next child
        ' follows.
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(All(k)))
    End Function

    ''' <summary>Types a path into a file dialog and presses its button that reads label.</summary>
    Private Shared Sub Choose(ByVal f As Form, ByVal label As String, Optional ByVal path As String = Nothing)
        ' Only an editable ComboBox (DropDown style) takes the typed path, the first found at any
        ' depth; with no path, the dialog's current name is kept.
        If path IsNot Nothing Then All(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
        All(f).OfType(Of Button).First(Function(b) b.Text = label).PerformClick()
    End Sub

    Private Shared Sub Validated(ByVal c As Control)
        ' Setting Text does not raise Validated, so the protected OnValidated is invoked by
        ' reflection to run the control's Validated handlers as if focus had left it.
        c.GetType.GetMethod("OnValidated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Shared Sub SelectParameter(ByVal mf As MainForm, ByVal parm As String)
        mf.tvwParameters.SelectedNode = mf.tvwParameters.Nodes(parm)
    End Sub

    Private Shared Function Parm(ByVal mf As MainForm, ByVal column As String, ByVal name As String) As Object
        ' The column is pasted into the SQL text while the parameter name is bound as @p0; the
        ' book path comes from the selected node.
        Return Query(Book(mf), "SELECT " & column & " FROM PARAMETERS WHERE PARM=@p0", name)
    End Function

    <Fact>
    Public Sub ListsTheKoobsFolderWithEditingDisabled()
        Using mf = Open()
            Assert.False(mf.tabMain.Enabled)
            ' Or does not short-circuit, so all three buttons are read and each must be disabled.
            Assert.False(mf.butSave.Enabled Or mf.butFinalize.Enabled Or mf.butUnlock.Enabled)
        End Using
        Using mf = Open("alpha", "beta")
            ' Tree order is not checked, so the node texts are sorted before the comparison.
            Assert.Equal({"alpha", "beta"}, mf.tvwMain.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(t) t))
        End Using
    End Sub

    <Fact>
    Public Sub NewKoobIsMadeFromTheTemplateListedAndOpened()
        Using mf = Open()
            Dim fresh = IO.Path.Combine(CURRENTKOOBDIR, "fresh.koob")
            ' Answering hands the save dialog to Choose, which types the new path and presses
            ' Save; the new book must then be on disk, selected in the tree and loaded.
            Answering(Sub() mf.NewKoobToolStripMenuItem.PerformClick(), Sub(f) Choose(f, "Save", fresh))
            Assert.True(IO.File.Exists(fresh))
            Assert.Equal("fresh", mf.tvwMain.SelectedNode.Text)
            Assert.True(mf.tabMain.Enabled)
            Assert.Equal("Untitled", mf.txtTitle.Text)
        End Using
    End Sub

    <Fact>
    Public Sub OpenKoobFillsPrimaryDataParametersAndChapters()
        Using mf = Open()
            Dim hills = MakeBook("UPDATE PRIMARYDATA SET TITLE='Hills';INSERT INTO CHAPTERS(ID,CHAPTERNO,NAME) VALUES(3,1,'Intro')")
            Answering(Sub() mf.OpenKoobToolStripMenuItem.PerformClick(), Sub(f) Choose(f, "Open", hills))
            Assert.True(mf.tabMain.Enabled)
            Assert.Equal("Hills", mf.txtTitle.Text)
            ' Every parameter row of the template gets one node, ParameterCount in all.
            Assert.Equal(ParameterCount, mf.tvwParameters.Nodes.Count)
            ' Chapter nodes read as [number] name, here chapter 1 named Intro.
            Assert.Equal("[1] Intro", mf.tvwChapters.Nodes(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub PrimaryDataIsSavedAndComesBack()
        Using mf = OpenBook("tale")
            ' A fresh book shows the template's defaults: title Untitled, size 800,600, and a big
            ' title matching the title.
            Assert.Equal({"Untitled", "800,600", "Untitled"}, {mf.txtTitle.Text, mf.txtKoobSize.Text, mf.lblBigTitle.Text})
            mf.txtTitle.Text = "Sea Tales"
            mf.txtSubTitle.Text = "Short stories"
            mf.txtAuthor.Text = "Ann Lee"
            mf.dtpPub.Value = New Date(2025, 3, 4)
            mf.txtKoobSize.Text = "640,480"
            mf.butSave.PerformClick()
            mf.tvwMain.SelectedNode = Nothing
            mf.tvwMain.SelectedNode = mf.tvwMain.Nodes("tale")
            Assert.Equal({"Sea Tales", "Short stories", "Ann Lee", "640,480"}, {mf.txtTitle.Text, mf.txtSubTitle.Text, mf.txtAuthor.Text, mf.txtKoobSize.Text})
            ' Only the date part is compared, since the picker's value may carry a time of day.
            Assert.Equal(New Date(2025, 3, 4), mf.dtpPub.Value.Date)
            ' PUBLISHDATE is stored as text in year-month-day form, with two-digit month and day.
            Assert.Equal("2025-03-04", Query(Book(mf), "SELECT PUBLISHDATE FROM PRIMARYDATA"))
        End Using
    End Sub

    ''' <summary>
    ''' 1024,768 is kept; 1024x768 (no comma), 1024,768,1 (three parts), -5,768 (negative) and
    ''' wide,768 (not a number) end as 800,600 both on the form and in BOOKSIZE. A fresh book
    ''' already holds 800,600, so these cases cannot tell a reset to a default from keeping the
    ''' earlier value.
    ''' </summary>
    <Theory>
    <InlineData("1024,768", "1024,768")>
    <InlineData("1024x768", "800,600")>
    <InlineData("1024,768,1", "800,600")>
    <InlineData("-5,768", "800,600")>
    <InlineData("wide,768", "800,600")>
    Public Sub SizeMustBeWidthCommaHeightInWholeNumbers(ByVal typed As String, ByVal kept As String)
        Using mf = OpenBook("tale")
            mf.txtKoobSize.Text = typed
            ' Validated is raised before Save, just as leaving the box would raise it.
            Validated(mf.txtKoobSize)
            mf.butSave.PerformClick()
            Assert.Equal(kept, mf.txtKoobSize.Text)
            Assert.Equal(kept, Query(Book(mf), "SELECT BOOKSIZE FROM PRIMARYDATA"))
        End Using
    End Sub

    <Fact>
    Public Sub EachParameterShowsTheIconAndValueControlOfItsKind()
        Using mf = OpenBook("tale")
            mf.tabMain.SelectedTab = mf.tbpParameters
            For Each n As TreeNode In mf.tvwParameters.Nodes
                Dim kind = MakeParameterObject(n.Text).ParameterDataType
                ' The numeric value of ParameterDataType indexes both arrays; kind 4, for
                ' instance, must show numeric.ico and leave only txtMargins visible.
                Dim icon = {"imagetype.ico", "richtext.ico", "yesno.ico", "bigtext.ico", "numeric.ico", "font.ico", "color.ico"}(kind)
                Assert.Equal(icon, n.ImageKey)
                mf.tvwParameters.SelectedNode = n
                Dim shown = {mf.pnlPic, mf.rtbPreview, mf.cboYesNo, mf.txtBackText, mf.txtMargins, mf.butFont, mf.butColor}
                ' Exactly one of the seven value controls may be visible: the one at the kind's
                ' index.
                Assert.Equal({CInt(kind)}, Enumerable.Range(0, 7).Where(Function(i) shown(i).Visible))
            Next
            SelectParameter(mf, "PAGEMARGINLEFT")
            ' The template's values are a left margin of 30 and a top image of 338 by 60.
            Assert.Equal("30", mf.txtMargins.Text)
            SelectParameter(mf, "PAGETOPIMAGE")
            Assert.Equal("Width 338 x Height 60", mf.lblHeightWidth.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ParameterValuesAreSaved()
        Using mf = OpenBook("tale")
            mf.tabMain.SelectedTab = mf.tbpParameters
            Dim png = IO.Path.Combine(IO.Path.GetDirectoryName(Book(mf)), "cover.png")
            ' The temp image path lies in a folder that has not been created.
            TEMP_IMAGELOC = IO.Path.Combine(IO.Path.GetDirectoryName(png), "no temp folder yet", "temp1.png")
            Using bmp As New Bitmap(30, 20)
                bmp.Save(png, Imaging.ImageFormat.Png)
            End Using
            SelectParameter(mf, "FRONTCOVER")
            ' Clicking the preview opens a file dialog; after choosing the PNG and saving, the
            ' column must hold the file's bytes unchanged.
            Answering(Sub() Click(mf.picPreview), Sub(f) Choose(f, "Open", png))
            mf.butSave.PerformClick()
            Assert.Equal(IO.File.ReadAllBytes(png), Parm(mf, "RICHCONTENT", "FRONTCOVER"))
            SelectParameter(mf, "SHOWPAGENO")
            ' Coming back to the image parameter from another one must show no message and reload
            ' the 30 by 20 picture.
            Assert.Empty(Answering(Sub() SelectParameter(mf, "FRONTCOVER")))
            Assert.Equal(New Size(30, 20), mf.picPreview.Image.Size)
            ' Clearing the image writes NULL to RICHCONTENT at once, without Save.
            mf.ClearImageToolStripMenuItem.PerformClick()
            Assert.Null(mf.picPreview.Image)
            Assert.IsType(Of DBNull)(Parm(mf, "RICHCONTENT", "FRONTCOVER"))

            SelectParameter(mf, "SHOWPAGENO")
            mf.cboYesNo.Text = "N"
            mf.butSave.PerformClick()
            SelectParameter(mf, "PAGEMARGINRIGHT")
            mf.txtMargins.Text = "45"
            mf.butSave.PerformClick()
            SelectParameter(mf, "BACKCOVERDETAILS")
            mf.txtBackText.Text = "About the sea"
            mf.butSave.PerformClick()
            Assert.Equal({"N", "45", "About the sea"}, {Parm(mf, "TEXTCONTENT", "SHOWPAGENO"), Parm(mf, "TEXTCONTENT", "PAGEMARGINRIGHT"), Parm(mf, "BIGTEXTCONTENT", "BACKCOVERDETAILS")})

            SelectParameter(mf, "HEADERFONT")
            ' One style alone and three joined by commas are both tried; pressing OK in the font
            ' dialog writes the serialized font straight to TEXTCONTENT, without Save.
            For Each style In {"Bold", "Bold,Italic,Underline"}
                mf.butFont.Text = "Name=DejaVu Sans;Size=14;Style=" & style
                Answering(Sub() mf.butFont.PerformClick(), Sub(f) Choose(f, "OK"))
                Assert.Equal("Name=DejaVu Sans;Size=14;Style=" & style, Parm(mf, "TEXTCONTENT", "HEADERFONT"))
            Next
            SelectParameter(mf, "PAGECOLOR")
            mf.butColor.BackColor = Color.FromArgb(10, 20, 30)
            ' The colour is stored as R,G,B with no alpha: 10,20,30 here.
            Answering(Sub() mf.butColor.PerformClick(), Sub(f) Choose(f, "OK"))
            Assert.Equal("10,20,30", Parm(mf, "TEXTCONTENT", "PAGECOLOR"))
        End Using
    End Sub

    <Fact>
    Public Sub RichTextParameterIsShownInItsBoxAndSaved()
        Using mf = OpenBook("tale")
            mf.tabMain.SelectedTab = mf.tbpParameters
            SelectParameter(mf, "ACKNOWLEDGEMENTS")
            Dim box = mf.rtbPreview
            ' The box's client origin must fall inside its bounds as placed in its parent, in
            ' screen coordinates.
            Assert.True(box.Parent.RectangleToScreen(box.Bounds).Contains(box.PointToScreen(Point.Empty)))
            box.Text = "With thanks"
            mf.butSave.PerformClick()
            ' The box is emptied before moving away and back, so the text seen afterwards is what
            ' the book returned; Trim drops the line end the rich text round trip leaves.
            box.Clear()
            SelectParameter(mf, "SHOWPAGENO")
            SelectParameter(mf, "ACKNOWLEDGEMENTS")
            Assert.Equal("With thanks", box.Text.Trim)
        End Using
    End Sub

    <Fact>
    Public Sub ChaptersAndPagesAreAddedModifiedAndDeleted()
        Using mf = OpenBook("tale")
            mf.tabMain.SelectedTab = mf.tbpChapters
            mf.txtChapterno.Text = "1"
            mf.butAddChap.PerformClick()
            ' A chapter with no name is not added.
            Assert.Equal(0, mf.tvwChapters.Nodes.Count)
            mf.txtChapterName.Text = "Intro"
            mf.butAddChap.PerformClick()
            mf.txtChapterName.Text = "Middle"
            mf.butAddChap.PerformClick()
            ' Only 1 was typed, yet the second chapter is numbered 2.
            Assert.Equal({"[1] Intro", "[2] Middle"}, mf.tvwChapters.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))

            mf.tvwChapters.SelectedNode = mf.tvwChapters.Nodes(1)
            mf.txtChapterName.Text = "Ending"
            mf.butModifyChapter.PerformClick()
            Assert.Equal("[2] Ending", mf.tvwChapters.Nodes(1).Text)

            mf.tvwChapters.SelectedNode = mf.tvwChapters.Nodes(0)
            mf.txtPageno.Text = "1"
            mf.butAddPage.PerformClick()
            mf.butAddPage.PerformClick()
            ' Pages are likewise numbered on their own after the first add: Page-1, then Page-2.
            Assert.Equal({"Page-1", "Page-2"}, mf.tvwChapters.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))

            mf.tvwChapters.SelectedNode = mf.tvwChapters.Nodes(0).Nodes(0)
            mf.txtPageTitle.Text = "Welcome"
            mf.txtTags.Text = "sea,ship"
            mf.rtbContent.Text = "It was a calm day."
            Dim rtf = mf.rtbContent.Rtf
            mf.butModifyPage.PerformClick()
            ' The gzip data ends in the length of what it holds, with nothing after it.
            Dim stored As Byte() = Query(Book(mf), "SELECT CONTENT FROM PAGES WHERE PAGETITLE='Welcome'")
            ' The gzip trailer ends in the uncompressed length, little-endian; the RTF is
            ' compressed as UTF-8, so that length equals its UTF-8 byte count.
            Assert.Equal(Text.Encoding.UTF8.GetByteCount(rtf), BitConverter.ToInt32(stored, stored.Length - 4))
            mf.tvwChapters.SelectedNode = mf.tvwChapters.Nodes(0).Nodes(1)
            ' Moving to the other page and back reloads title, tags and content from the book.
            mf.tvwChapters.SelectedNode = mf.tvwChapters.Nodes(0).Nodes(0)
            Assert.Equal({"Welcome", "sea,ship", "It was a calm day."}, {mf.txtPageTitle.Text, mf.txtTags.Text, mf.rtbContent.Text.Trim})

            mf.tvwChapters.SelectedNode = mf.tvwChapters.Nodes(0).Nodes(1)
            mf.butDeletePage.PerformClick()
            Assert.Equal(1, mf.tvwChapters.Nodes(0).Nodes.Count)
            mf.tvwChapters.SelectedNode = mf.tvwChapters.Nodes(0)
            ' Deleting a chapter asks for confirmation, which Answering answers. The chapter's
            ' page goes with it and PAGES ends empty, since the other chapter had no pages;
            ' SQLite's COUNT returns a Long, hence 0L.
            Answering(Sub() mf.butDeleteChap.PerformClick())
            Assert.Equal({"[2] Ending"}, mf.tvwChapters.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
            Assert.Equal(0L, Query(Book(mf), "SELECT COUNT(*) FROM PAGES"))
        End Using
    End Sub

    <Fact>
    Public Sub ChapterTreeShowsEachPageOnceAfterModifyAndDeleteChapter()
        Using mf = OpenBook("tale", "INSERT INTO CHAPTERS(ID,CHAPTERNO,NAME) VALUES(1,1,'A'),(2,2,'B'),(3,3,'C');" &
                            "INSERT INTO PAGES(CHAPTERID,CHAPTERPAGENO) VALUES(1,1),(1,2),(2,1),(2,2),(3,1),(3,2)")
            mf.tabMain.SelectedTab = mf.tbpChapters
            Dim pages = Function() mf.tvwChapters.Nodes.Cast(Of TreeNode).Select(Function(n) n.Nodes.Count)
            mf.tvwChapters.SelectedNode = mf.tvwChapters.Nodes(1)
            mf.txtChapterno.Text = "2"
            mf.txtChapterName.Text = "Bee"
            mf.butModifyChapter.PerformClick()
            ' After the modify, each of the three chapters still has exactly two page nodes, none
            ' repeated.
            Assert.Equal({2, 2, 2}, pages())
            ' The modified chapter stays selected and expanded.
            Assert.True(mf.tvwChapters.Nodes(1).IsSelected And mf.tvwChapters.Nodes(1).IsExpanded)
            Answering(Sub() mf.butDeleteChap.PerformClick())
            Assert.Equal({"[1] A", "[3] C"}, mf.tvwChapters.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
            ' Deleting the selected chapter B leaves A and C with two pages each.
            Assert.Equal({2, 2}, pages())
        End Using
    End Sub

    <Fact>
    Public Sub FinalizedBookRefusesEditsUntilUnlockedWithItsPassword()
        Using mf = OpenBook("tale")
            ' Builds an Answering callback that types the given password into the Password form
            ' and presses OK.
            Dim typing = Function(pw As String) _
                Sub(f As Form)
                    CType(f, Password).txtPW.Text = pw
                    CType(f, Password).OK_Button.PerformClick()
                End Sub
            mf.tabMain.SelectedTab = mf.tbpChapters
            mf.txtChapterno.Text = "1"
            mf.txtChapterName.Text = "Intro"
            mf.butAddChap.PerformClick()
            mf.tabMain.SelectedTab = mf.tbpPrimary
            Answering(Sub() mf.butFinalize.PerformClick(), typing("secret"))
            Assert.True(mf.butUnlock.Visible And Not mf.butFinalize.Visible)
            ' The stored password must not be the typed text as it stands.
            Assert.NotEqual("secret", Query(Book(mf), "SELECT PASSWORD FROM PRIMARYDATA"))

            ' The book is reloaded from the file before the edits are tried.
            mf.tvwMain.SelectedNode = Nothing
            mf.tvwMain.SelectedNode = mf.tvwMain.Nodes("tale")
            mf.tabMain.SelectedTab = mf.tbpParameters
            SelectParameter(mf, "FRONTCOVER")
            For Each edit In New Object() {mf.butSave, mf.ClearImageToolStripMenuItem}
                Assert.Equal({"This book cannot be edited"}, Answering(Sub() edit.PerformClick()))
            Next
            mf.tabMain.SelectedTab = mf.tbpChapters
            mf.tvwChapters.SelectedNode = mf.tvwChapters.Nodes(0)
            For Each edit In New Button() {mf.butAddChap, mf.butModifyChapter, mf.butDeleteChap, mf.butAddPage}
                ' Delete chapter shows only the refusal here, with no confirmation first.
                Assert.Equal({"This book cannot be edited"}, Answering(Sub() edit.PerformClick()))
            Next
            mf.tabMain.SelectedTab = mf.tbpPrimary

            Assert.Equal({"Password is wrong"}, Answering(Sub() mf.butUnlock.PerformClick(), typing("guess")))
            Assert.Empty(Answering(Sub() mf.butUnlock.PerformClick(), typing("secret")))
            Assert.True(mf.butFinalize.Visible And Not mf.butUnlock.Visible)
            ' A correct unlock sets PASSWORD to NULL, after which Save shows no message.
            Assert.IsType(Of DBNull)(Query(Book(mf), "SELECT PASSWORD FROM PRIMARYDATA"))
            Assert.Empty(Answering(Sub() mf.butSave.PerformClick()))
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramAndExitCloses()
        ' Not in Using, since Exit disposes the form itself.
        Dim mf = Open()
        Dim name As String = Nothing
        Answering(Sub() mf.AboutToolStripMenuItem.PerformClick(),
                  Sub(f)
                      name = CType(f, AboutBox1).lblAppName.Text
                      f.Close()
                  End Sub)
        ' The About box shows the application's product name, Koober.
        Assert.Equal("Koober", name)
        mf.ExitToolStripMenuItem.PerformClick()
        Assert.True(mf.IsDisposed)
    End Sub
End Class
