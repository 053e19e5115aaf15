Namespace Stock
Partial Class FormParaQueSeMuestreEnLaBarraDeTareas
    Inherits Form

    Private Sub InitializeComponent()
        SuspendLayout()
        '
        'FormParaQueSeMuestreEnLaBarraDeTareas
        '
        ClientSize = New Size(1, 1)
        FormBorderStyle = FormBorderStyle.None
        Name = "FormParaQueSeMuestreEnLaBarraDeTareas"
        StartPosition = FormStartPosition.Manual
        TransparencyKey = SystemColors.Control
        ResumeLayout(False)

    End Sub

End Class
End Namespace
