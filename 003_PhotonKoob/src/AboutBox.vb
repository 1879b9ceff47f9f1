''' <summary>
''' Fills an about dialog when it loads, showing the front cover image, author, creating
''' application, database version and publish date read from ReaderMod, then this program's own
''' name, version and description; the cancel button closes it.
''' </summary>
Friend Class AboutBox

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Sets the result before closing, so a caller that opened the dialog with ShowDialog gets
        ' Cancel back.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Value is assigned to the picture box directly, so it must already hold an image.
        PictureBox1.Image = ReaderMod.ParameterList(KoobEnums.Parameters.FRONTCOVER).Value
        lblAuthor.Text = "Author :" & ReaderMod.Primary(KoobEnums.PrimaryData.Author)
        lblCreatedby.Text = "Created by :" & ReaderMod.Primary(KoobEnums.PrimaryData.CreatdApp) & "  V:" & ReaderMod.Primary(KoobEnums.PrimaryData.AppVersion)
        lblDBVersion.Text = "Koob DB V:" & ReaderMod.Primary(KoobEnums.PrimaryData.DBVersion)
        ' A stored publish date that cannot be read as a date is shown as it is stored.
        lblPublishDate.Text = "Publish date:" & If(IsDate(ReaderMod.Primary(KoobEnums.PrimaryData.PublishDate)), Format(CDate(ReaderMod.Primary(KoobEnums.PrimaryData.PublishDate)), "dd-MMM-yyyy"), ReaderMod.Primary(KoobEnums.PrimaryData.PublishDate))

        lblAppName.Text = Application.ProductName
        ' Version.ToString gives all four parts, e.g. 1.2.0.0.
        lblVersion.Text = My.Application.Info.Version.ToString
        lblDescription.Text = My.Application.Info.Description
    End Sub

End Class
