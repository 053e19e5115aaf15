Namespace Stock
''' <summary>
''' The number-entry dialog that VentasPresupuesto.VerificarMinicarga opens (no file holds it):
''' it shows the number already entered in TextBox1, takes digits only, and closes with OK
''' (Aceptar or Enter) or Cancel (Cancelar or Escape); the caller reads TextBox1.
''' </summary>
Public Class NumeroMinicarga
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents cmdAceptar As Button
    Friend WithEvents cmdCancelar As Button

    Public Sub New()
        Label1 = New Label With {.Text = "Número:", .Location = New Point(12, 15), .AutoSize = True}
        TextBox1 = New TextBox With {.Location = New Point(80, 12), .Width = 180}
        cmdAceptar = New Button With {.Text = "Aceptar", .Location = New Point(104, 45), .DialogResult = DialogResult.OK}
        cmdCancelar = New Button With {.Text = "Cancelar", .Location = New Point(185, 45), .DialogResult = DialogResult.Cancel}
        Controls.AddRange(New Control() {Label1, TextBox1, cmdAceptar, cmdCancelar})
        Text = "Número de Minicarga"
        ClientSize = New Size(275, 80)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        AcceptButton = cmdAceptar
        CancelButton = cmdCancelar
    End Sub

    ''' <summary>Only the keys of StringNumeros reach the box.</summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox1.KeyPress
        If InStr(StringNumeros, e.KeyChar) = 0 Then e.Handled = True
    End Sub

End Class
End Namespace
