''' <summary>
''' Dialog listing the bookmarked pages, which sends the Reader it was given to the page picked. The
''' constructor fills the list once from the shared PageList, and each entry's text carries its page
''' number. Pressing Escape closes it.
''' </summary>
Friend Class BookMarks
    Private WithEvents _rd As Reader
    Public Sub New(ByVal rd As Reader)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _rd = rd
        LoadBookmarks()

    End Sub

    Private Sub LoadBookmarks()
        lstBookmarks.Items.Clear()

        Dim i As Int32
        Dim pg As Page
        ' PageList is read by position from 1 through Count, and only pages flagged BookMarked are
        ' listed.
        For i = 1 To PageList.Count
            pg = PageList.Item(i)
            If pg.BookMarked Then
                lstBookmarks.Items.Add(pg.ChapterName & " : Page-" & pg.PageNo)
            End If
        Next
    End Sub

    Private Sub lstBookmarks_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstBookmarks.SelectedIndexChanged
        If lstBookmarks.SelectedItems.Count = 0 Then Exit Sub

        ' If there is no selection or the number cannot be parsed, the error is skipped and the
        ' page stays as it was.
        On Error Resume Next
        Dim s As String = lstBookmarks.SelectedItem.ToString
        ' For "Intro : Page-12", LastIndexOf finds "Page-", and adding 5 skips past it to leave
        ' "12". Searching from the end keeps a chapter name that contains "Page-" from breaking
        ' the number.
        _rd.GotoPage(CInt(s.Substring(s.LastIndexOf("Page-") + 5)))
    End Sub

    Private Sub BookMarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
End Class
