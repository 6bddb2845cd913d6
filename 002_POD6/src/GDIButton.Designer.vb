Partial Public Class GDIButton

    Private Sub InitializeComponent()

        Me.SuspendLayout()
        '
        'GDIButton
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ResumeLayout(False)

    End Sub
End Class
