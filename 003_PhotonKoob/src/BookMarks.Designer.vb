<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BookMarks
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstBookmarks = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'lstBookmarks
        '
        Me.lstBookmarks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstBookmarks.FormattingEnabled = True
        Me.lstBookmarks.Location = New System.Drawing.Point(0, 0)
        Me.lstBookmarks.Name = "lstBookmarks"
        Me.lstBookmarks.Size = New System.Drawing.Size(435, 290)
        Me.lstBookmarks.TabIndex = 0
        '
        'BookMarks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(435, 292)
        Me.Controls.Add(Me.lstBookmarks)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BookMarks"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "BookMarks"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstBookmarks As System.Windows.Forms.ListBox
End Class
