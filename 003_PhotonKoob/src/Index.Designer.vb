<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Index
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
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.lstTags = New System.Windows.Forms.ListBox()
        Me.lstPages = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(3, 16)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(250, 20)
        Me.txtSearch.TabIndex = 0
        '
        'lstTags
        '
        Me.lstTags.FormattingEnabled = True
        Me.lstTags.Location = New System.Drawing.Point(3, 42)
        Me.lstTags.Name = "lstTags"
        Me.lstTags.Size = New System.Drawing.Size(250, 238)
        Me.lstTags.TabIndex = 1
        '
        'lstPages
        '
        Me.lstPages.FormattingEnabled = True
        Me.lstPages.Location = New System.Drawing.Point(3, 286)
        Me.lstPages.Name = "lstPages"
        Me.lstPages.Size = New System.Drawing.Size(250, 186)
        Me.lstPages.TabIndex = 2
        '
        'Index
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(257, 476)
        Me.Controls.Add(Me.lstPages)
        Me.Controls.Add(Me.lstTags)
        Me.Controls.Add(Me.txtSearch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "Index"
        Me.ShowInTaskbar = False
        Me.Text = "Index"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents lstTags As System.Windows.Forms.ListBox
    Friend WithEvents lstPages As System.Windows.Forms.ListBox
End Class
