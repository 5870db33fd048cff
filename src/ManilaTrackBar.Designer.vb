Partial Class ManilaTrackBar

    Private Sub InitializeComponent()
        '
        'ManilaTrackBar
        '

        Me.SuspendLayout()
        Me.Size = New System.Drawing.Size(200, 18)
        Me.ResumeLayout(False)

    End Sub

End Class
