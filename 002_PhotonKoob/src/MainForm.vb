Imports System.Data.SQLite
Imports IKoober
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices

Partial Class MainForm

    Private CurrentBookPath As String
    Private CurrentBookName As String
    ''' <summary>
    ''' Book size in whole numbers. Only txtKoobSize_Validated replaces it, and only when the text
    ''' parses as width,height; otherwise the last good value stays. LoadBook and butSave_Click both
    ''' run that validator, so this field and the text box stay in step.
    ''' </summary>
    Private CurrentBookSize As Size
    ''' <summary>
    ''' True while a password is stored for the open book. Every editing handler checks it first and
    ''' refuses with a message, so chapters, pages, parameters and primary data cannot change while
    ''' it is set.
    ''' </summary>
    Private IsFinalized As Boolean
    ''' <summary>
    ''' Encrypted password as read from PRIMARYDATA or as just set by finalize; empty means the book
    ''' is open for editing. Unlock compares a fresh Encrypt result against it, so both values must
    ''' come from Encrypt with the same key.
    ''' </summary>
    Private CurrPw As String

    ''' <summary>
    ''' These four handlers have no Handles clause, so they are wired here, after
    ''' InitializeComponent has created the controls they attach to.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler tvwParameters.AfterSelect, AddressOf tvwParameters_AfterSelect
        AddHandler butSave.Click, AddressOf butSave_Click
        AddHandler txtKoobSize.Validated, AddressOf txtKoobSize_Validated
        AddHandler ClearImageToolStripMenuItem.Click, AddressOf ClearImageToolStripMenuItem_Click
    End Sub

    'Take file name and create a blank koob from template. Then open it perhaps
    Private Sub NewKoobToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewKoobToolStripMenuItem.Click
        Dim fd As New SaveFileDialog()
        With fd
            .Filter = "Koob files(*.koob)|*.koob"
            .InitialDirectory = CURRENTKOOBDIR
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The third argument True overwrites an existing file, so picking the name of an
                ' existing koob replaces it with a fresh copy of the template.
                File.Copy(KOOB_TEMPLATE, .FileName, True)
                Dim bn = Path.GetFileNameWithoutExtension(.FileName)
                CurrentBookPath = .FileName
                CurrentBookName = bn

                ' Passing the new name makes LoadAllKoobs select its node. Setting SelectedNode
                ' raises tvwMain_AfterSelect, which opens the copied book.
                LoadAllKoobs(bn)
            End If
        End With
    End Sub


    ''' <summary>
    ''' True means no password is stored: show Finalize and hide Unlock. False means the book is
    ''' locked: the reverse. IsFinalized is set to match, so callers need not set it themselves.
    ''' </summary>
    Private Sub SetFinalizeButtons(ByVal canFinalize As Boolean)

        'If the koob is finalized, dont add, But unlock allowed
        If canFinalize Then
            IsFinalized = False
            butUnlock.Visible = False
            butFinalize.Visible = True
           Else
            IsFinalized = True
            butUnlock.Visible = True
            butFinalize.Visible = False
        End If
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' On Error Resume Next lets each cleanup step run even when cm, dr or cn is Nothing or
        ' already closed, as when the form closes before any book was opened.
        On Error Resume Next
        cm.Dispose()
        dr.Close()
        cn.Close()
        cn.Dispose()
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The default folder is created first, so a first run always has a folder to list even
            ' when no setting has been stored yet.
            If Not Directory.Exists(KOOB_DIR) Then MkDir(KOOB_DIR)
            ' GetSetting reads the folder last chosen in KoobsDirectoryToolStripMenuItem_Click and
            ' falls back to KOOB_DIR. A stored folder that no longer exists makes LoadAllKoobs
            ' throw into the Catch below.
            CURRENTKOOBDIR = GetSetting(Application.ProductName, "Settings", "KOOBDIR", KOOB_DIR)

            LoadAllKoobs()

            'Set the justify alignment for the textboxes (rtbPreview's when a rich-text parameter shows it)
            rtbContent.SelectionAlignment = TextAlign.Justify

            'Set the left margin as 20 pixels. right margin will be set at runtime when resize
            SetMargin(MarginType.Left, rtbContent.Handle, 20)
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    'Load the available Koobs to the treeview
    Private Sub LoadAllKoobs(Optional ByVal bookName As String = "--")

        ' The default "--" means no node is selected. Only files ending in .koob in the current
        ' folder are listed.
        Dim files = Directory.GetFiles(CURRENTKOOBDIR, "*.koob")

        tvwMain.Nodes.Clear()
        For Each f In files
            ' Key and text are both the file name without extension, with image index 0. The Tag
            ' keeps the full path, which tvwMain_AfterSelect reads as CurrentBookPath.
            Dim tn = tvwMain.Nodes.Add(Path.GetFileNameWithoutExtension(f), _
                       Path.GetFileNameWithoutExtension(f), 0, 0)
            tn.Tag = f
            If bookName <> "--" Then
                ' The match ignores case, so "MyBook" selects a node named "mybook". Setting
                ' SelectedNode raises tvwMain_AfterSelect, which opens that book and enables the
                ' tabs.
                If tn.Text.ToUpper = bookName.ToUpper Then tvwMain.SelectedNode = tn
            End If
        Next

        ' With no book selected, the tabs and book buttons are disabled. They are enabled again
        ' only by the handlers that open a book.
        If tvwMain.SelectedNode Is Nothing Then
            tabMain.Enabled = False
            butSave.Enabled = False
            butUnlock.Enabled = False
            butFinalize.Enabled = False
        End If
    End Sub

    Private Sub LoadImage(ByVal parmname As String)
        Try
            ' All loaders share the one command cm and the one reader dr. Parameters are cleared
            ' each time, and the reader is closed before returning, so the next query can run on
            ' the same command.
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("PARM", parmname)
            ' The ? placeholder is positional, so the order of the AddWithValue calls is what
            ' binds values; the "PARM" name is only a label.
            cm.CommandText = "SELECT RICHCONTENT FROM PARAMETERS WHERE PARM=?"
            dr = cm.ExecuteReader
            ' A missing row and a NULL column both leave the picture blank, because the caller has
            ' already cleared it.
            If dr.Read Then
                If dr.IsDBNull(0) Then
                    dr.Close()
                    Return
                End If
                ' Image parameters keep the raw image file bytes in RICHCONTENT, with no
                ' compression, unlike rich-text parameters, which keep gzip data in the same
                ' column.
                Dim b As Byte() = dr(0)


                If Not dr.IsDBNull(0) Then
                    Directory.CreateDirectory(Path.GetDirectoryName(TEMP_IMAGELOC))
                    ' The bytes go to a temporary file because picPreview.Load reads from a path.
                    ' The writer is closed before Load, so the file is complete when it is read.
                    Dim sw As New StreamWriter(TEMP_IMAGELOC)
                    Dim bw As New BinaryWriter(sw.BaseStream)
                    bw.Write(b)
                    sw.Close()
                    sw.Dispose()
                    bw.Close()
                    picPreview.Load(TEMP_IMAGELOC)
                End If
                ' NOUPDATE tells butSave_Click that the shown picture is already stored.
                ' picPreview_Click replaces the Tag with a file path when a new image is chosen.
                picPreview.Tag = "NOUPDATE"
            End If

            dr.Close()
        Catch ex As Exception
            ' The reader is closed on failure too, so the shared command is free for the next
            ' query.
            If dr IsNot Nothing Then dr.Close()
            DE(ex)
        End Try
    End Sub

    Private Sub LoadRichtext(ByVal parmname As String)
        Try
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("PARM", parmname)
            cm.CommandText = "SELECT RICHCONTENT FROM PARAMETERS WHERE PARM=?"
            dr = cm.ExecuteReader
            If dr.Read Then
                ' DecompressBytes falls back to plain UTF-8 when the bytes are not gzip data, so
                ' both stored forms load into the preview.
                If Not dr.IsDBNull(0) Then rtbPreview.Rtf = DecompressBytes(dr(0))
            End If
            dr.Close()
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    Private Sub GetNumber(ByVal parmname As String)
        Try
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("PARM", parmname)
            cm.CommandText = "SELECT TEXTCONTENT FROM PARAMETERS WHERE PARM=?"
            dr = cm.ExecuteReader
            If dr.Read Then
                ' Number-type parameters show 30 when the column is NULL. IIf evaluates both
                ' branches, but dr(0) on a NULL column only yields DBNull.Value, so it does not
                ' throw.
                txtMargins.Text = IIf(dr.IsDBNull(0), "30", dr(0))
            End If
            dr.Close()
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    Private Sub GetCharValue(ByVal parmname As String)
        Try
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("PARM", parmname)
            cm.CommandText = "SELECT TEXTCONTENT FROM PARAMETERS WHERE PARM=?"
            dr = cm.ExecuteReader
            If dr.Read Then
                cboYesNo.Text = IIf(dr.IsDBNull(0), "", dr(0))

            End If
            dr.Close()
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    Private Sub GetText(ByVal parmname As String)
        Try
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("PARM", parmname)
            ' Text-type parameters keep their value in BIGTEXTCONTENT, the same column
            ' butSave_Click writes for type T.
            cm.CommandText = "SELECT BIGTEXTCONTENT FROM PARAMETERS WHERE PARM=?"
            dr = cm.ExecuteReader
            If dr.Read Then
                txtBackText.Text = IIf(dr.IsDBNull(0), "", dr(0))
            End If
            dr.Close()
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    'Get and set the font chosen by the user
    Private Sub GetFont(ByVal parmname As String)
        Try
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("PARM", parmname)
            cm.CommandText = "SELECT TEXTCONTENT FROM PARAMETERS WHERE PARM=?"
            dr = cm.ExecuteReader
            If dr.Read Then
                ' A font is stored as text such as "Name=Arial;Size=12;Style=Bold,Italic". NULL
                ' falls back to Verdana 10 Regular, and the button shows the raw text.
                butFont.Text = IIf(dr.IsDBNull(0), "Name=Verdana;Size=10;Style=Regular", dr(0))
                Dim fd = butFont.Text.Split(New Char() {";"c})
                Dim name As String = "Verdana"
                Dim size As Integer = 10
                Dim style As FontStyle = FontStyle.Regular

                ' Each key overrides its default and unknown keys are ignored.
                ' "Name=Arial;Size=12;Style=Bold,Italic" gives Arial, 12 pt, Bold Or Italic.
                ' "Regular" resets the style, so "Bold,Regular" ends as Regular.
                For Each f In fd
                    Dim ff = f.Split(New Char() {"="c})
                    Select Case ff(0)
                        Case "Name"
                            name = ff(1)
                        Case "Size"
                            ' The string is converted to Integer implicitly. A non-numeric size,
                            ' or a part with no "=", throws into the Catch.
                            size = ff(1)
                        Case "Style"
                            Dim t = ff(1).Split(New Char() {","c})
                            For Each b In t
                                Select Case b
                                    Case "Regular"
                                        style = FontStyle.Regular
                                    Case "Bold"
                                        style = style Or FontStyle.Bold
                                    Case "Italic"
                                        style = style Or FontStyle.Italic
                                    Case "Underline"
                                        style = style Or FontStyle.Underline
                                    Case "Strikeout"
                                        style = style Or FontStyle.Strikeout
                                End Select
                            Next
                    End Select
                Next

                ' The button renders its own text in the chosen font, so it serves as the preview.
                butFont.Font = New Font(name, size, style, GraphicsUnit.Point)

            End If

            dr.Close()
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    'Set and get the color
    Private Sub GetColor(ByVal parmname As String)
        Try
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("PARM", parmname)
            cm.CommandText = "SELECT TEXTCONTENT FROM PARAMETERS WHERE PARM=?"
            dr = cm.ExecuteReader
            If dr.Read Then
                ' A color is stored as "R,G,B", for example "255,128,0", and NULL gives black.
                ' Each part converts to Integer implicitly, alpha 255 makes the color opaque, and
                ' parts outside 0 to 255 throw into the Catch.
                butColor.Text = IIf(dr.IsDBNull(0), "0,0,0", dr(0))
                Dim rgb = butColor.Text.Split(New Char() {","c})
                butColor.BackColor = Color.FromArgb(255, rgb(0), rgb(1), rgb(2))
            End If
            dr.Close()
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The text is written as UTF-8 through the StreamWriter into a GZipStream. ToArray is called
    ''' only after the gzip stream is disposed, which writes the gzip trailer; MemoryStream.ToArray
    ''' still works on the closed stream.
    ''' </summary>
    Private Function CompressData(ByVal text As String) As Byte()
        Try
            Using ms As New System.IO.MemoryStream()
                Using gs As New System.IO.Compression.GZipStream(ms, System.IO.Compression.CompressionMode.Compress)
                    Using sw As New System.IO.StreamWriter(gs)
                        sw.Write(text)
                    End Using
                End Using
                Return ms.ToArray
            End Using

        Catch ex As Exception
            DE(ex)
            ' On failure a single zero byte is returned and stored. Reading it back,
            ' DecompressBytes fails the gzip read and decodes it as UTF-8 into one NUL character.
            Return {0} 'Return nullbyte
        End Try

    End Function

    'Decompress array of bytes into string
    Private Function DecompressBytes(ByVal bytes As Byte()) As String
        Dim temp As String

        'Content that is not gzip compressed is read as plain UTF8 text
        Try
            ' Bytes that are not gzip data make GZipStream throw, which sends control to the UTF-8
            ' fallback below.
            Using ms As New MemoryStream(bytes)
                Using gs As New Compression.GZipStream(ms, CompressionMode.Decompress)
                    Using sr As New System.IO.StreamReader(gs)
                        temp = sr.ReadToEnd
                    End Using
                End Using
            End Using

        Catch ex As Exception
            Try
                Dim tbe As New System.Text.UTF8Encoding
                temp = tbe.GetString(bytes)
            Catch e1 As Exception
                ' The first exception, from the gzip attempt, is the one reported; the result
                ' becomes an empty string.
                DE(ex)
                temp = ""
            End Try
        End Try
        Return temp
    End Function

    'Select an image from file
    Private Sub picPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picPreview.Click
        ' Only the preview changes here. The chosen path is kept in the Tag, and butSave_Click
        ' reads the file's bytes from it when the user saves.
        Dim fd As New OpenFileDialog()
        With fd
            .Filter = "Png files (*.png)|*.png|Jpg files(*.jpg)|*.jpg"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                picPreview.Load(.FileName)
                picPreview.Tag = .FileName
            End If
        End With
    End Sub

    'Open the koob file. Set the database parameters and load all the content
    Private Sub OpenKoobToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenKoobToolStripMenuItem.Click
        Dim fd As New OpenFileDialog()
        With fd
            .InitialDirectory = CURRENTKOOBDIR
            .Filter = "Koob files (*.koob)|*.koob"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                CurrentBookPath = .FileName
                CurrentBookName = Path.GetFileNameWithoutExtension(.FileName)
                ' The order matters. FirstSetBook opens the connection and builds cm, which every
                ' loader uses. LoadBook sets the finalized state before the chapters can be
                ' edited.
                FirstSetBook()
                LoadBook()
                LoadParameters()
                LoadChapters()
                tabMain.Enabled = True
                butSave.Enabled = True
                butUnlock.Enabled = True
                butFinalize.Enabled = True

            End If
        End With
    End Sub

    Private Sub butAddChap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAddChap.Click
        Try
            If IsFinalized = True Then
                MsgBox("This book cannot be edited", MsgBoxStyle.Critical)
                Return
            End If
            ' Adding needs a numeric chapter number and a non-empty name; otherwise it returns
            ' without any message.
            If Not IsNumeric(txtChapterno.Text) _
            Or String.IsNullOrEmpty(txtChapterName.Text) Then Return
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("NAME", txtChapterName.Text.Trim)
            ' The chapter number is placed in the SQL text after the IsNumeric check, while the
            ' name is bound through the ? placeholder.
            cm.CommandText = "INSERT INTO CHAPTERS(CHAPTERNO,NAME) VALUES(" & _
            txtChapterno.Text & ",?)"
            cm.ExecuteNonQuery()
            txtChapterName.Clear()
            ' The number moves up for the next chapter, so adding chapter 3 leaves 4 in the box.
            txtChapterno.Text = CInt(txtChapterno.Text) + 1
            LoadChapters()
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    ''' <summary>
    ''' id -1 selects nothing. Chapter nodes use the chapter ID as their key, so LoadPages and the
    ''' selection below can find them by CStr(id).
    ''' </summary>
    Private Sub LoadChapters(Optional ByVal id As Integer = -1)
        Try
            cm.Parameters.Clear()
            tvwChapters.Nodes.Clear()
            cm.CommandText = "SELECT NAME,CHAPTERNO,ID FROM CHAPTERS " & _
            "ORDER BY CHAPTERNO"
            dr = cm.ExecuteReader
            While dr.Read
                ' Key is the ID and the text reads "[number] name", for example "[2] Intro".
                ' Ordering by CHAPTERNO sets the order of the tree.
                Dim n = tvwChapters.Nodes.Add(dr(2), "[" & dr(1) & "] " & _
                   dr(0), 0, 0)
                n.Tag = dr(2)
            End While
            dr.Close()
            ' Pages are loaded only after the chapter reader is closed, because LoadPages reuses
            ' the same dr and cm.
            LoadPages()

            If Not id = -1 Then
                ' Selecting the node raises tvwChapters_AfterSelect, which refills the chapter
                ' fields from the database.
                tvwChapters.SelectedNode = tvwChapters.Nodes(CStr(id))
                tvwChapters.Nodes(CStr(id)).Expand()

            End If

        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    ''' <summary>
    ''' With id -1, the pages of all chapters are loaded. Otherwise only that chapter's child nodes
    ''' are cleared and refilled, and pageid, if given, is selected afterwards.
    ''' </summary>
    Private Sub LoadPages(Optional ByVal id As Integer = -1, Optional ByVal pageid As Integer = -1)
        Try
            cm.Parameters.Clear()
            If id = -1 Then
                cm.CommandText = "SELECT ID,CHAPTERID,CHAPTERPAGENO FROM PAGES " & _
                "ORDER BY CHAPTERID,CHAPTERPAGENO"

            Else

                ' The chapter node must already exist; an unknown id makes this lookup fail into
                ' the Catch.
                tvwChapters.Nodes(CStr(id)).Nodes.Clear()
                cm.CommandText = "SELECT ID,CHAPTERID,CHAPTERPAGENO FROM PAGES WHERE CHAPTERID=" & id & _
                " ORDER BY CHAPTERPAGENO"

            End If
            dr = cm.ExecuteReader
            While dr.Read
                If tvwChapters.Nodes.ContainsKey(CStr(dr(1))) Then
                    Dim n = tvwChapters.Nodes(CStr(dr(1))).Nodes.Add(CStr(dr(0)), _
                       "Page-" & dr(2), 12, 12)
                    n.Tag = dr(0)
                End If
            End While
            dr.Close()

            If id <> -1 Then
                tvwChapters.Nodes(CStr(id)).Expand()
                If pageid <> -1 Then
                    ' Selecting the page raises tvwChapters_AfterSelect, which reloads its title,
                    ' tags and content through GetPage.
                    tvwChapters.SelectedNode = tvwChapters.Nodes(CStr(id)).Nodes(CStr(pageid))
                End If
            End If

        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    Private Sub butAddPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAddPage.Click
        Try
            If IsFinalized = True Then
                MsgBox("This book cannot be edited", MsgBoxStyle.Critical)
                Return
            End If
            If Not IsNumeric(txtPageno.Text) Then Return
            If tvwChapters.SelectedNode Is Nothing Then
                MsgBox("Select a chapter to add page", MsgBoxStyle.Information)
                Return
            End If
            ' Pages can be added only to a chapter node, which is a root node; with a page
            ' selected, nothing happens.
            If Not tvwChapters.SelectedNode.Parent Is Nothing Then Return
            cm.Parameters.Clear()
            ' The chapter ID comes from the selected node's Tag, and the page number from the
            ' checked text box.
            cm.CommandText = "INSERT INTO PAGES(CHAPTERID,CHAPTERPAGENO) VALUES(" & _
            tvwChapters.SelectedNode.Tag & "," & txtPageno.Text & ")"
            cm.ExecuteNonQuery()
            txtPageTitle.Clear()
            txtTags.Clear()
            txtPageno.Text = CInt(txtPageno.Text) + 1
            ' Only the selected chapter's pages are reloaded, and the chapter is expanded so the
            ' new page is visible.
            LoadPages(tvwChapters.SelectedNode.Tag)
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    Private Sub tvwChapters_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwChapters.AfterSelect
        ' Root nodes are chapters and child nodes are pages. The buttons and fields switch between
        ' chapter editing and page editing, and the matching loader fills the fields.
        If e.Node.Parent Is Nothing Then
            gpbPages.Enabled = True
            butModifyChapter.Enabled = True
            butModifyPage.Enabled = False
            butDeletePage.Enabled = False
            butAddPage.Enabled = True
            butAddChap.Enabled = True
            butDeleteChap.Enabled = True

            rtbContent.Enabled = False
            txtPageTitle.Enabled = False
            txtChapterName.Enabled = True
            txtChapterno.Enabled = True
            txtTags.Enabled = False
            GetChapter()
        Else
            butAddChap.Enabled = True
            rtbContent.Enabled = True
            butModifyChapter.Enabled = False
            butModifyPage.Enabled = True
            butAddPage.Enabled = False
            butDeletePage.Enabled = True
            butDeleteChap.Enabled = False
            rtbContent.Enabled = True
            txtChapterName.Enabled = False
            txtChapterno.Enabled = False
            txtPageTitle.Enabled = True
            txtTags.Enabled = True
            GetPage()
        End If

    End Sub

    Private Sub GetChapter()
        Try
            cm.Parameters.Clear()
            ' The selected chapter node's Tag holds its ID, as set in LoadChapters.
            cm.CommandText = "SELECT NAME,CHAPTERNO FROM CHAPTERS WHERE ID=" & _
            tvwChapters.SelectedNode.Tag
            dr = cm.ExecuteReader
            If dr.Read Then
                txtChapterName.Text = dr(0)
                txtChapterno.Text = dr(1)
            Else
                MsgBox("Could not read", MsgBoxStyle.Information)
            End If
            dr.Close()
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    Private Sub GetPage()
        Try
            cm.Parameters.Clear()
            cm.CommandText = "SELECT CHAPTERPAGENO,PAGETITLE,TAGS,CONTENT FROM PAGES " & _
            "WHERE ID=" & tvwChapters.SelectedNode.Tag
            dr = cm.ExecuteReader
            If dr.Read Then
                ' NULL title and tags show blank, and NULL content clears the editor. Stored
                ' content goes through DecompressBytes, so gzip data and plain text both load.
                txtPageno.Text = dr(0)
                txtPageTitle.Text = IIf(dr.IsDBNull(1), "", dr(1))
                txtTags.Text = IIf(dr.IsDBNull(2), "", dr(2))
                If Not dr.IsDBNull(3) Then
                    rtbContent.Rtf = DecompressBytes(dr(3))
                Else
                    rtbContent.Text = ""
                End If
            Else
                MsgBox("Could not read", MsgBoxStyle.Information)
            End If
            dr.Close()
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    Private Sub tabMain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabMain.SelectedIndexChanged
        ' The third tab page hides the save tool strip, and every other tab shows it.
        If tabMain.SelectedIndex = 2 Then
            tlstpSaveEtc.Hide()
        Else
            tlstpSaveEtc.Show()
        End If
    End Sub

    Private Sub butModifyChapter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butModifyChapter.Click
        Try
            If IsFinalized = True Then
                MsgBox("This book cannot be edited", MsgBoxStyle.Critical)
                Return
            End If
            If tvwChapters.SelectedNode Is Nothing Then Return
            If Not tvwChapters.SelectedNode.Parent Is Nothing Then Return
            cm.Parameters.Clear()
            If Not IsNumeric(txtChapterno.Text) _
            Or String.IsNullOrEmpty(txtChapterName.Text) Then Return

            ' Parameters are added in the order of the ? placeholders: CHAPTERNO, NAME, ID. The
            ' names are only labels.
            With cm.Parameters
                .Add("CHAPTERNO", DbType.Int32)
                .Add("NAME", DbType.String)
                .Add("ID", DbType.Int32)
            End With
            cm.Parameters("CHAPTERNO").Value = txtChapterno.Text
            cm.Parameters("NAME").Value = txtChapterName.Text
            cm.Parameters("ID").Value = tvwChapters.SelectedNode.Tag
            cm.CommandText = "UPDATE CHAPTERS SET CHAPTERNO=?,NAME=? WHERE ID=?"
            cm.ExecuteNonQuery()
            ' The reload keeps the edited chapter selected and expanded. The node Tag is converted
            ' to the Integer id that LoadChapters takes.
            LoadChapters(tvwChapters.SelectedNode.Tag)

        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    Private Sub butDeleteChap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDeleteChap.Click
        Try
            If IsFinalized = True Then
                MsgBox("This book cannot be edited", MsgBoxStyle.Critical)
                Return
            End If
            If tvwChapters.SelectedNode Is Nothing Then Return
            If Not tvwChapters.SelectedNode.Parent Is Nothing Then Return
            If MsgBox("Do you really want to delete the chapter and its associated pages?" _
            , MsgBoxStyle.YesNo) = MsgBoxResult.No Then Return
            cm.Parameters.Clear()

            ' The pages are deleted before their chapter, so no page is left pointing at a chapter
            ' ID that no longer exists. LoadChapters then rebuilds the whole tree.
            cm.CommandText = "DELETE FROM PAGES WHERE CHAPTERID=" & tvwChapters.SelectedNode.Tag
            cm.ExecuteNonQuery()
            cm.CommandText = "DELETE FROM CHAPTERS WHERE ID=" & tvwChapters.SelectedNode.Tag
            cm.ExecuteNonQuery()
            LoadChapters()
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    Private Sub butModifyPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butModifyPage.Click
        Try
            If IsFinalized = True Then
                MsgBox("This book cannot be edited", MsgBoxStyle.Critical)
                Return
            End If
            If Not IsNumeric(txtPageno.Text) Then Return
            If tvwChapters.SelectedNode Is Nothing Then
                MsgBox("Select a chapter to add page", MsgBoxStyle.Information)
                Return
            End If
            If tvwChapters.SelectedNode.Parent Is Nothing Then Return
            cm.Parameters.Clear()

            ' These are added in placeholder order: page number, title, tags, content and ID.
            With cm.Parameters
                .Add("CHAPTERPAGENO", DbType.Int32)
                .Add("PAGETITLE", DbType.String)
                .Add("TAGS", DbType.String)
                .Add("CONTENT", DbType.Binary)
                .Add("ID", DbType.Int32)
            End With
            cm.Parameters("CHAPTERPAGENO").Value = txtPageno.Text
            cm.Parameters("PAGETITLE").Value = txtPageTitle.Text
            cm.Parameters("TAGS").Value = txtTags.Text
            ' The editor's RTF is gzip-compressed before storing, and GetPage reverses this
            ' through DecompressBytes.
            cm.Parameters("CONTENT").Value = CompressData(rtbContent.Rtf)
            cm.Parameters("ID").Value = tvwChapters.SelectedNode.Tag
            cm.CommandText = "UPDATE PAGES SET CHAPTERPAGENO=?,PAGETITLE=?,TAGS=?,CONTENT=? WHERE ID=?"
            cm.ExecuteNonQuery()
            ' The parent's Tag is the chapter ID, and the page Tag is selected again, which
            ' reloads the saved values into the fields.
            LoadPages(tvwChapters.SelectedNode.Parent.Tag, tvwChapters.SelectedNode.Tag)
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    Private Sub tvwMain_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwMain.AfterSelect
        Try
            ' The Tag holds the full file path set in LoadAllKoobs.
            CurrentBookPath = tvwMain.SelectedNode.Tag
            CurrentBookName = Path.GetFileNameWithoutExtension(CurrentBookPath)

            ' Same order as the Open menu: the connection first, then the book, its parameters and
            ' its chapters.
            FirstSetBook()
            LoadBook()
            LoadParameters()
            LoadChapters()
            tabMain.Enabled = True
            butSave.Enabled = True
            butUnlock.Enabled = True
            butFinalize.Enabled = True
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    Private Sub tvwMain_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwMain.TabIndexChanged

    End Sub

    Private Sub butFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butFont.Click
        Try
            'Get the selected font and font style
            Dim fd = New FontDialog()
            ' The button text is parsed the same way as in GetFont, so the dialog opens on the
            ' current font.
            Dim ff = butFont.Text.Split(New Char() {";"c})
            Dim name As String = "Verdana"
            Dim size As Integer = 10
            Dim style As FontStyle = FontStyle.Regular

            For Each f In ff
                Dim gg = f.Split(New Char() {"="c})
                Select Case gg(0)
                    Case "Name"
                        name = gg(1)
                    Case "Size"
                        size = gg(1)
                    Case "Style"
                        Dim t = gg(1).Split(New Char() {","c})
                        For Each b In t
                            Select Case b
                                Case "Regular"
                                    style = FontStyle.Regular
                                Case "Bold"
                                    style = style Or FontStyle.Bold
                                Case "Italic"
                                    style = style Or FontStyle.Italic
                                Case "Underline"
                                    style = style Or FontStyle.Underline
                                Case "Strikeout"
                                    style = style Or FontStyle.Strikeout
                            End Select
                        Next
                End Select
            Next

            With fd
                .Font = New Font(name, size, style, GraphicsUnit.Point)
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim fnt As Font = .Font
                    name = fnt.FontFamily.Name
                    ' CInt rounds the point size, so 10.6 becomes 11, and the whole number is what
                    ' gets stored.
                    size = CInt(fnt.Size)
                    Dim styleText As String = ""
                    ' Each test checks for an exact style, and later matches overwrite earlier
                    ' ones. Italic alone ends as "Italic" and Strikeout alone ends as "Strikeout".
                    ' A combination not listed, such as Bold Or Italic Or Underline, falls through
                    ' to ToString: "Bold, Italic, Underline" becomes "Bold,Italic,Underline" once
                    ' the spaces are removed.
                    If fnt.Style = FontStyle.Underline Then styleText = "Regular,Underline"
                    If fnt.Style = FontStyle.Strikeout Then styleText = "Regular,Strikeout"
                    If fnt.Style = (FontStyle.Underline Or _
                    FontStyle.Strikeout) Then _
                       styleText = "Regular,Underline,Strikeout"
                    If fnt.Style = (FontStyle.Bold Or _
                    FontStyle.Underline) Then _
                       styleText = "Bold,Underline"
                    If fnt.Style = (FontStyle.Bold Or _
                    FontStyle.Underline Or _
                    FontStyle.Strikeout) Then _
                       styleText = "Bold,Underline,Strikeout"
                    If fnt.Style = FontStyle.Italic Then _
                       styleText = "Regular,Italic"

                    If fnt.Style = (FontStyle.Bold Or _
                    FontStyle.Italic) Then _
                       styleText = "Bold,Italic"
                    If fnt.Style = FontStyle.Bold Then styleText = "Bold"
                    If fnt.Style = FontStyle.Italic Then styleText = "Italic"
                    If fnt.Style = FontStyle.Regular Then styleText = "Regular"
                    If fnt.Style = FontStyle.Strikeout Then styleText = "Strikeout"
                    If styleText = "" Then styleText = fnt.Style.ToString.Replace(" ", "")

                    ' The stored text uses the same Name=;Size=;Style= format that GetFont parses
                    ' back.
                    butFont.Text = "Name=" & name & ";Size=" & size & ";Style=" & styleText
                    butFont.Font = .Font
                    cm.Parameters.Clear()
                    cm.Parameters.AddWithValue("TEXTCONTENT", butFont.Text)
                    ' The parameter name comes from the selected parameter node. The font button
                    ' is visible only when a Y-type node is selected.
                    cm.Parameters.AddWithValue("PARM", tvwParameters.SelectedNode.Text)
                    cm.CommandText = "UPDATE PARAMETERS SET TEXTCONTENT=? WHERE PARM=?"
                    cm.ExecuteNonQuery()
                End If
            End With
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    Private Sub butColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butColor.Click
        Try
            Dim cd As New ColorDialog()
            With cd
                ' The dialog starts on the current color. Only R, G and B are kept.
                .Color = butColor.BackColor
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim rgb(2) As Integer
                    rgb(0) = .Color.R
                    rgb(1) = .Color.G
                    rgb(2) = .Color.B
                    ' Stored as "R,G,B", for example "255,128,0", the format GetColor parses.
                    butColor.Text = rgb(0) & "," & rgb(1) & "," & rgb(2)
                    butColor.BackColor = Color.FromArgb(255, rgb(0), rgb(1), rgb(2))
                    cm.Parameters.Clear()
                    cm.Parameters.AddWithValue("TEXTCONTENT", butColor.Text)
                    cm.Parameters.AddWithValue("PARM", tvwParameters.SelectedNode.Text)
                    cm.CommandText = "UPDATE PARAMETERS SET TEXTCONTENT=? WHERE PARM=?"
                    cm.ExecuteNonQuery()
                End If
            End With
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    'Open Koobreader and show the Koob in suitable form
    Private Sub butPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPreview.Click
        Try
            ' The reader is started only when the book file exists. The path is wrapped in Chr(34)
            ' quotes so a path with spaces arrives as one argument, and the reader is looked for
            ' beside this application's executable.
            If File.Exists(CurrentBookPath) Then _
               System.Diagnostics.Process.Start(Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "KoobReader.exe"), Chr(34) & CurrentBookPath & Chr(34))
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    Private Sub gpbParamReview_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gpbParamReview.Enter

    End Sub

    Private Sub txtKoobSize_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKoobSize.TextChanged

    End Sub

    'Encrypt the password
    Private Function Encrypt(ByVal strText As String) As String

        ' Encrypt uses DES, with the first eight characters of strEncrKey as UTF-8 for the key and
        ' a fixed IV, so the same text always gives the same Base64 result. The unlock check
        ' compares these results as strings.
        Dim byKey() As Byte = {}
        Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}


        Try
            ' A key string shorter than eight characters makes Substring throw, and Encrypt then
            ' returns the empty string.
            byKey = System.Text.Encoding.UTF8.GetBytes(strEncrKey.Substring(0, 8))

            Dim des As New DESCryptoServiceProvider()
            Dim inputByteArray() As Byte = Encoding.UTF8.GetBytes(strText)
            Dim ms As New MemoryStream()
            Dim cs As New CryptoStream(ms, des.CreateEncryptor(byKey, IV), CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            cs.FlushFinalBlock()

            Return Convert.ToBase64String(ms.ToArray())

        Catch ex As Exception
            DE(ex)
        End Try

        ' The empty string is the result on any failure, which is the same value LoadBook treats
        ' as "not finalized".
        Return ""

    End Function

    Private Sub butDeletePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDeletePage.Click
        Try
            If IsFinalized = True Then
                MsgBox("This book cannot be edited", MsgBoxStyle.Critical)
                Return
            End If
            If Not IsNumeric(txtPageno.Text) Then Return
            If tvwChapters.SelectedNode Is Nothing Then
                MsgBox("Select a chapter to add page", MsgBoxStyle.Information)
                Return
            End If
            If tvwChapters.SelectedNode.Parent Is Nothing Then Return
            cm.Parameters.Clear()
            ' The chapter ID is read before the delete, because LoadPages clears the chapter's
            ' child nodes, which takes the page selection with them.
            Dim chapterid = tvwChapters.SelectedNode.Parent.Tag
            cm.CommandText = "DELETE FROM PAGES  WHERE ID=" & _
            tvwChapters.SelectedNode.Tag
            ' The page fields are emptied so nothing from the deleted page remains in the editor.
            txtPageTitle.Clear()
            txtTags.Clear()
            rtbContent.Clear()

            cm.ExecuteNonQuery()
            LoadPages(chapterid)
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    Private Sub butUnlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butUnlock.Click
        Try
            Dim pw As New Password()

            With pw
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The typed password is encrypted and compared with the stored value, which
                    ' works only because Encrypt gives the same result for the same input.
                    If (Encrypt(pw.txtPW.Text) = _
                    CurrPw) Then
                        cm.Parameters.Clear()
                        ' With no WHERE clause this clears the password in every PRIMARYDATA row,
                        ' and LoadBook reads that NULL as an open book.
                        cm.CommandText = "UPDATE PRIMARYDATA SET PASSWORD=NULL"
                        cm.ExecuteNonQuery()
                        IsFinalized = False
                        SetFinalizeButtons(True)
                    Else
                        MsgBox("Password is wrong", MsgBoxStyle.Information)
                    End If
                End If
            End With

        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    Private Sub butFinalize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butFinalize.Click
        Try
            Dim pw As New Password()

            With pw
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The password is stored encrypted. Base64 output contains no single quote, so
                    ' it fits inside the quoted SQL literal.
                    CurrPw = Encrypt(.txtPW.Text)
                    cm.Parameters.Clear()
                    cm.CommandText = "UPDATE PRIMARYDATA SET PASSWORD='" & CurrPw & "'"
                    cm.ExecuteNonQuery()
                    IsFinalized = True
                    SetFinalizeButtons(False)
                End If
            End With
        Catch ex As Exception
            DE(ex)
        End Try

    End Sub

    Private Sub KoobsDirectoryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KoobsDirectoryToolStripMenuItem.Click
        Try
            Dim fd As New FolderBrowserDialog()
            With fd
                .SelectedPath = CURRENTKOOBDIR
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The folder is persisted under the same registry key that MainForm_Load
                    ' reads, so the choice carries over to the next run.
                    CURRENTKOOBDIR = .SelectedPath

                    SaveSetting(Application.ProductName, "Settings", "KOOBDIR", CURRENTKOOBDIR)

                    LoadAllKoobs()
                End If
            End With
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    Private Sub HelpContentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpContentsToolStripMenuItem.Click
        Try
            Dim folder = Path.GetDirectoryName(Application.ExecutablePath)
            ' Help opens the user guide koob, found beside the executable, in the same reader used
            ' for preview.
            System.Diagnostics.Process.Start(Path.Combine(folder, "KoobReader.exe"), Chr(34) & Path.Combine(folder, "Koober User Guide.koob") & Chr(34))
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        My.Forms.AboutBox1.ShowDialog(Me)
    End Sub

    Private Sub picPreview_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picPreview.Resize


    End Sub
    Private Sub rtbContent_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtbContent.Resize
        ' The right margin sits 60 pixels inside the control's width, so it follows each resize;
        ' the left margin of 20 is set once.
        rtbContent.RightMargin = rtbContent.Width - 60
    End Sub

    Private Sub rtbPreview_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtbPreview.Resize
        rtbPreview.RightMargin = rtbPreview.Width - 60
    End Sub



    'Open the connection to the current book and set up the command on it
    Private Sub FirstSetBook()
        ' The previous book's connection is closed and its command replaced, so no loader can run
        ' against the file opened before.
        If cn IsNot Nothing Then cn.Close()
        ' ConnString carries a #FPATH# marker, which is replaced by the chosen file's full path.
        cn = New SQLiteConnection(ConnString.Replace("#FPATH#", CurrentBookPath))
        cn.Open()
        If cm IsNot Nothing Then cm.Dispose()
        cm = New SQLiteCommand
        cm.Connection = cn
    End Sub

    'Fill the primary data tab. A stored password means the book is finalized
    Private Sub LoadBook()
        cm.Parameters.Clear()
        ' The columns are read by position below, in this order.
        cm.CommandText = "SELECT TITLE,SUBTITLE,AUTHOR,PUBLISHDATE,BOOKSIZE,CREATEDAPP,APPVERSION,DBVERSION,PASSWORD FROM PRIMARYDATA"
        dr = cm.ExecuteReader
        If dr.Read Then
            ' These columns are assigned directly, so a NULL in them throws. Only PASSWORD is
            ' checked for NULL.
            txtTitle.Text = dr(0)
            txtSubTitle.Text = dr(1)
            txtAuthor.Text = dr(2)
            ' PUBLISHDATE is text; butSave_Click writes it as yyyy-MM-dd, which CDate reads back.
            dtpPub.Value = CDate(dr(3))
            ' BOOKSIZE is stored as "width,height", for example "600,800".
            txtKoobSize.Text = dr(4)
            lblCreatedby.Text = "Created by " & dr(5) & " V:" & dr(6)
            lblDBVersion.Text = "Koob DB version " & dr(7)
            CurrPw = IIf(dr.IsDBNull(8), "", dr(8))
        End If
        dr.Close()
        ' The validator turns the loaded text into CurrentBookSize, which image parameters need
        ' for their size label.
        txtKoobSize_Validated(Nothing, Nothing)
        lblBigTitle.Text = txtTitle.Text
        ' No stored password allows finalizing; a stored one shows only Unlock.
        SetFinalizeButtons(String.IsNullOrEmpty(CurrPw))
    End Sub

    'List the parameters with the icon of their kind
    Private Sub LoadParameters()
        ' Both key and text are the parameter name, and the Tag holds its type letter, which the
        ' selection and save handlers switch on.
        tvwParameters.Nodes.Clear()
        cm.Parameters.Clear()
        cm.CommandText = "SELECT PARM,PARMTYPE FROM PARAMETERS ORDER BY PARM"
        dr = cm.ExecuteReader
        While dr.Read
            Dim icon As String = ParameterIcon(dr(1))
            Dim n = tvwParameters.Nodes.Add(dr(0), dr(0), icon, icon)
            n.Tag = dr(1)
        End While
        dr.Close()
    End Sub

    ''' <summary>
    ''' The type letters map to icon keys in the parameter tree's image list. Any other letter, T
    ''' included, gets the big-text icon.
    ''' </summary>
    Private Function ParameterIcon(ByVal parmtype As String) As String
        Select Case parmtype
            Case "I" : Return "imagetype.ico"
            Case "R" : Return "richtext.ico"
            Case "C" : Return "yesno.ico"
            Case "W" : Return "numeric.ico"
            Case "Y" : Return "font.ico"
            Case "X" : Return "color.ico"
            Case Else : Return "bigtext.ico"
        End Select
    End Function

    'Show the value control of the selected parameter's kind with its value
    Private Sub tvwParameters_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Dim parm As String = e.Node.Text
        ' At most one value control is visible: the one whose letter matches the node's Tag. A
        ' letter outside these shows none.
        pnlPic.Visible = (e.Node.Tag = "I")
        rtbPreview.Visible = (e.Node.Tag = "R")
        cboYesNo.Visible = (e.Node.Tag = "C")
        txtMargins.Visible = (e.Node.Tag = "W")
        butFont.Visible = (e.Node.Tag = "Y")
        butColor.Visible = (e.Node.Tag = "X")
        txtBackText.Visible = (e.Node.Tag = "T")
        Select Case e.Node.Tag
            Case "I"
                picPreview.Image = Nothing
                ' The picture is cleared and marked as stored before loading, so a parameter with
                ' no image shows blank and a Save does not write it.
                picPreview.Tag = "NOUPDATE"
                LoadImage(parm)
                ' The label shows the width and height returned by ImageSize for the current book
                ' size, which is why LoadBook sets CurrentBookSize first.
                Dim needed As Size = MakeParameterObject(parm).ImageSize(CurrentBookSize.Width, CurrentBookSize.Height)
                lblHeightWidth.Text = "Width " & needed.Width & " x Height " & needed.Height
            Case "R"
                rtbPreview.Clear()
                'Only now that it is shown in its tab page: its window, made while hidden, would stay out of sight
                rtbPreview.SelectionAlignment = TextAlign.Justify
                SetMargin(MarginType.Left, rtbPreview.Handle, 20)
                LoadRichtext(parm)
            Case "C"
                GetCharValue(parm)
            Case "W"
                GetNumber(parm)
            Case "Y"
                GetFont(parm)
            Case "X"
                GetColor(parm)
            Case "T"
                GetText(parm)
        End Select
    End Sub

    'Save the primary data and the value of the selected parameter
    Private Sub butSave_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If IsFinalized = True Then
                MsgBox("This book cannot be edited", MsgBoxStyle.Critical)
                Return
            End If
            ' Running the validator first reverts any unparsable size text to the kept size before
            ' it is saved.
            txtKoobSize_Validated(Nothing, Nothing)
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("TITLE", txtTitle.Text)
            cm.Parameters.AddWithValue("SUBTITLE", txtSubTitle.Text)
            cm.Parameters.AddWithValue("AUTHOR", txtAuthor.Text)
            ' The date is saved as text such as "2020-01-31", which CDate in LoadBook reads back.
            cm.Parameters.AddWithValue("PUBLISHDATE", Format(dtpPub.Value, "yyyy-MM-dd"))
            ' The size is saved as "width,height" from the validated field, not from the raw text.
            cm.Parameters.AddWithValue("BOOKSIZE", CurrentBookSize.Width & "," & CurrentBookSize.Height)
            cm.CommandText = "UPDATE PRIMARYDATA SET TITLE=?,SUBTITLE=?,AUTHOR=?,PUBLISHDATE=?,BOOKSIZE=?"
            cm.ExecuteNonQuery()
            lblBigTitle.Text = txtTitle.Text

            ' The primary data above is saved even when no parameter is selected.
            If tvwParameters.SelectedNode Is Nothing Then Return
            Dim column As String = "TEXTCONTENT"
            Dim value As Object
            Select Case tvwParameters.SelectedNode.Tag
                Case "I"
                    ' An image is written only after a new file has been chosen, because its Tag
                    ' then holds that file's path. The file is read at save time, so it must still
                    ' exist.
                    If picPreview.Tag = "NOUPDATE" Then Return
                    column = "RICHCONTENT"
                    value = File.ReadAllBytes(picPreview.Tag)
                Case "R"
                    column = "RICHCONTENT"
                    value = CompressData(rtbPreview.Rtf)
                Case "C"
                    value = cboYesNo.Text
                Case "W"
                    If Not IsNumeric(txtMargins.Text) Then Return
                    value = txtMargins.Text
                Case "T"
                    column = "BIGTEXTCONTENT"
                    value = txtBackText.Text
                ' Font and color parameters fall here and return, because their dialogs already
                ' wrote the value.
                Case Else
                    Return
            End Select
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("VALUE", value)
            cm.Parameters.AddWithValue("PARM", tvwParameters.SelectedNode.Text)
            ' The column name comes only from the fixed choices above, while the value and the
            ' parameter name are bound through the ? placeholders.
            cm.CommandText = "UPDATE PARAMETERS SET " & column & "=? WHERE PARM=?"
            cm.ExecuteNonQuery()
            ' Marking the picture as stored stops a repeated Save from reading the image file
            ' again.
            picPreview.Tag = "NOUPDATE"
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    'The size must read width,height in whole numbers; anything else gives back the kept size
    Private Sub txtKoobSize_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' NumberStyles.None accepts digits only. "600,800" parses; "600, 800" fails on the space
        ' and "-5,10" fails on the sign.
        Dim wh = txtKoobSize.Text.Split(New Char() {","c})
        Dim w, h As Integer
        If wh.Length = 2 AndAlso Integer.TryParse(wh(0), Globalization.NumberStyles.None, Nothing, w) _
        AndAlso Integer.TryParse(wh(1), Globalization.NumberStyles.None, Nothing, h) Then
            CurrentBookSize = New Size(w, h)
        End If
        ' The box is always rewritten from the kept size, so "abc" turns back into the last good
        ' value, for example "600,800".
        txtKoobSize.Text = CurrentBookSize.Width & "," & CurrentBookSize.Height
    End Sub

    'Clear the picture and the stored bytes of the selected image parameter
    Private Sub ClearImageToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If IsFinalized = True Then
                MsgBox("This book cannot be edited", MsgBoxStyle.Critical)
                Return
            End If
            ' Only an image-type parameter can be cleared this way.
            If tvwParameters.SelectedNode Is Nothing OrElse tvwParameters.SelectedNode.Tag <> "I" Then Return
            picPreview.Image = Nothing
            picPreview.Tag = "NOUPDATE"
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("PARM", tvwParameters.SelectedNode.Text)
            ' A NULL value makes LoadImage return early, so the parameter shows blank from then
            ' on.
            cm.CommandText = "UPDATE PARAMETERS SET RICHCONTENT=NULL WHERE PARM=?"
            cm.ExecuteNonQuery()
        Catch ex As Exception
            DE(ex)
        End Try
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Close()
    End Sub

End Class
