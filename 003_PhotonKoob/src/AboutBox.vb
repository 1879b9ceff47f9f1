Friend Class AboutBox

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PictureBox1.Image = ReaderMod.ParameterList(KoobEnums.Parameters.FRONTCOVER).Value
        lblAuthor.Text = "Author :" & ReaderMod.Primary(KoobEnums.PrimaryData.Author)
        lblCreatedby.Text = "Created by :" & ReaderMod.Primary(KoobEnums.PrimaryData.CreatdApp) & "  V:" & ReaderMod.Primary(KoobEnums.PrimaryData.AppVersion)
        lblDBVersion.Text = "Koob DB V:" & ReaderMod.Primary(KoobEnums.PrimaryData.DBVersion)
        ' CDate throws when the stored publish date cannot be read as a date, which stops this
        ' handler before the application labels below are filled.
        lblPublishDate.Text = "Publish date:" & Format(CDate(ReaderMod.Primary(KoobEnums.PrimaryData.PublishDate)), "dd-MMM-yyyy")

        lblAppName.Text = Application.ProductName
        ' Version.ToString gives all four parts, e.g. 1.2.0.0.
        lblVersion.Text = My.Application.Info.Version.ToString
        lblDescription.Text = My.Application.Info.Description
    End Sub

End Class
