''' <summary>
''' The editor's About box: the program's name, version and description.
''' </summary>
Friend Class AboutBox1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The three labels are filled on Load from the application's product name, version and
    ''' description; AutoSize lets each grow to fit its text.
    ''' </summary>
    Friend WithEvents lblAppName As New Label With {.AutoSize = True, .Location = New Point(12, 12)}
    Friend WithEvents lblVersion As New Label With {.AutoSize = True, .Location = New Point(12, 36)}
    Friend WithEvents lblDescription As New Label With {.AutoSize = True, .Location = New Point(12, 60)}
    ''' <summary>
    ''' DialogResult OK makes a click close the dialog when it is shown modally, and AcceptButton
    ''' below lets Enter do the same.
    ''' </summary>
    Friend WithEvents OK_Button As New Button With {.Text = "OK", .Location = New Point(217, 90), .DialogResult = DialogResult.OK}

    Public Sub New()
        Text = "About Koober"
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ' The OK button at (217, 90), at the default button size of 75 by 23, ends at (292, 113),
        ' inside this 304 by 125 client area.
        ClientSize = New Size(304, 125)
        AcceptButton = OK_Button
        Controls.AddRange(New Control() {lblAppName, lblVersion, lblDescription, OK_Button})
    End Sub

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblAppName.Text = Application.ProductName
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString
        lblDescription.Text = My.Application.Info.Description
    End Sub

End Class
