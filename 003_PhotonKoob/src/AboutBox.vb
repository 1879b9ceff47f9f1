Friend Class AboutBox

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With ReaderMod
            PictureBox1.Image = .ParameterList(KoobEnums.Parameters.Cover).Value
            lblAuthor.Text = "Author :" & .Primary(KoobEnums.PrimaryData.Author)
            lblCreatedby.Text = "Created by :" & .Primary(KoobEnums.PrimaryData.Createdby) & "  V:" & .Primary(KoobEnums.PrimaryData.CreatedbyVersion)
            lblDBVersion.Text = "Koob DB V:" & .Primary(KoobEnums.PrimaryData.Version)
            ' CDate throws when the stored publish date cannot be read as a date, which stops this
            ' handler before the application labels below are filled.
            lblPublishDate.Text = "Publish date:" & Format(CDate(.Primary(KoobEnums.PrimaryData.PublishDate)), "dd-MMM-yyyy")
        End With

        lblAppName.Text = Application.ProductName
        ' Version.ToString gives all four parts, e.g. 1.2.0.0.
        lblVersion.Text = My.Application.Info.Version.ToString
        lblDescription.Text = My.Application.Info.Description
    End Sub

End Class
