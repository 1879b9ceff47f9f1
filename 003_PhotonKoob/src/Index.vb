''' <summary>
''' Topmost tag index for the Reader. It gathers every distinct tag from PageList and selects the
''' tag whose text exactly matches what is typed. Double-clicking a tag lists the pages that carry
''' it, and double-clicking one of those page entries moves the Reader there. The window closes and
''' disposes itself when the Reader closes.
''' </summary>
Friend Class Index
    Private WithEvents _rd As Reader
    Public Sub New(ByVal rd As Reader)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _rd = rd
        Me.TopMost = True

        LoadTags()
    End Sub

    Private Sub LoadTags()
        lstTags.Items.Clear()

        For i As Int32 = 1 To PageList.Count
            Dim pg As Page = PageList.Item(i)
            If pg.TagCollection.Count = 0 Then
                Continue For
            End If

            For k As Int32 = 1 To pg.TagCollection.Count
                ' The Contains check drops repeated tags from other pages, and tags keep the order
                ' in which they were first met.
                If lstTags.Items.Contains(pg.TagCollection.Item(k)) = False Then
                    lstTags.Items.Add(pg.TagCollection.Item(k))
                End If
            Next
        Next

    End Sub

    Private Sub txtSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        ' With no exact match, FindStringExact gives -1, which clears the selection. The match
        ' ignores case.
        lstTags.SelectedIndex = lstTags.FindStringExact(txtSearch.Text, 0)
    End Sub

    Private Sub lstTags_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTags.DoubleClick
        ' The page list is cleared before the check for no selection, so old results disappear
        ' even when nothing is chosen.
        lstPages.Items.Clear()
        If lstTags.SelectedItem Is Nothing Then Exit Sub

        Try
            For i As Int32 = 1 To PageList.Count
                Dim pg As Page = PageList.Item(i)

                If pg.TagCollection.Count = 0 Then Continue For

                ' Entries use the same "ChapterName : Page-N" form; lstPages_DoubleClick reads N
                ' after the last "Page-".
                If pg.TagCollection.Contains(CStr(lstTags.SelectedItem)) Then lstPages.Items.Add(pg.ChapterName & " : Page-" & pg.PageNo)
            Next
        Catch ex As Exception : DE(ex)
        End Try
    End Sub

    Private Sub lstPages_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPages.DoubleClick
        ' When nothing is selected, or the text holds no usable number, the errors are skipped and
        ' GotoPage is never called.
        On Error Resume Next
        Dim s As String = lstPages.SelectedItem.ToString
        _rd.GotoPage(CInt(s.Substring(s.LastIndexOf("Page-") + 5)))
    End Sub

    Private Sub _rd_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles _rd.FormClosed
        ' Runs when the Reader closes, so this window does not outlive it.
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub lstPages_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPages.SelectedIndexChanged

    End Sub

    Private Sub Index_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the index, just as it does the bookmarks dialog.
        If e.KeyCode = Keys.Escape Then Me.Close()

    End Sub
End Class
