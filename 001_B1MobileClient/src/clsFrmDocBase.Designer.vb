Partial Class clsFrmDocBase
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'clsFrmDocBase
        '
        Me.ClientSize = New System.Drawing.Size(284, 261)
        Me.Name = "clsFrmDocBase"
        Me.ResumeLayout(False)

    End Sub
End Class
