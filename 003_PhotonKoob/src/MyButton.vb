''' <summary>
''' Label used as a button. Its image moves from bottom-center to top-center while the mouse is held
''' down, which looks like a press. It has a transparent background and does not size itself.
''' </summary>
Friend Class MyButton
    Inherits System.Windows.Forms.Label

    Private Sub MyButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ImageAlign = ContentAlignment.TopCenter
    End Sub

    Private Sub MyButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ImageAlign = ContentAlignment.BottomCenter
    End Sub

    Public Sub New()
        MyBase.AutoSize = False
        Me.BackColor = Color.Transparent
        ImageAlign = ContentAlignment.BottomCenter
    End Sub
End Class
