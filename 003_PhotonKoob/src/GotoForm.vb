''' <summary>
''' Dialog that checks a typed page number before closing with OK. It does no navigation itself: it
''' only sets DialogResult, and it closes and disposes itself when the Reader closes.
''' </summary>
Friend Class GotoForm
    Private WithEvents _rd As Reader
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Text that is not numeric never reaches the CDbl range check below.
        If Not IsNumeric(txtGoto.Text) Then
            MsgBox("Page number should be in between the existing pages", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Or does not short-circuit, so both comparisons always run. CDbl takes any number that
        ' IsNumeric passes, however large.
        If CDbl(txtGoto.Text) > PageList.Count Or CDbl(txtGoto.Text) < 1 Then
            MsgBox("Page number should be in between the existing pages", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The dialog only closes with OK once the text is a number from 1 to PageList.Count.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub New(ByVal rd As Reader)
        InitializeComponent()

        _rd = rd

        ' With 40 pages this shows "/ 40 pages". The box starts at 1, which passes the range check
        ' whenever at least one page exists.
        lblPages.Text = "/ " & PageList.Count & " pages"
        txtGoto.Text = "1"

    End Sub

    Private Sub _rd_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles _rd.FormClosed
        ' Errors from closing or disposing a form that is already closed are ignored.
        On Error Resume Next
        Me.Close() : Me.Dispose()
    End Sub

End Class
