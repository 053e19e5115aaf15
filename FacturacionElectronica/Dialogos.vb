''' <summary>What the small screens of the electronic documents share: a fixed dialog, centred, holding its controls.</summary>
Friend Module Dialogos

    Friend Sub Armar(ByVal ventana As Form, ByVal titulo As String, ByVal tamano As Size, ByVal ParamArray controles() As Control)
        ventana.Text = titulo
        ventana.ClientSize = tamano
        ventana.FormBorderStyle = FormBorderStyle.FixedDialog
        ventana.StartPosition = FormStartPosition.CenterScreen
        ventana.MaximizeBox = False
        ventana.Controls.AddRange(controles)
    End Sub

End Module
