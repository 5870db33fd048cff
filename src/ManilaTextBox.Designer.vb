Partial Class ManilaTextBox

    Private Sub InitializeComponent()
        '
        'ManilaTextBox
        '

        Me.SuspendLayout()
        Me.Size = New System.Drawing.Size(200, 25)
        Me.ResumeLayout(False)

    End Sub

End Class
