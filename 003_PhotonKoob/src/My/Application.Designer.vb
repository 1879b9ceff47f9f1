Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Photon.Koob.Reader
        End Sub
    End Class
End Namespace
