Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IngresoCheques
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.Fecha1 = New Fecha.Fecha
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda
        Me.cmdGrabar = New System.Windows.Forms.Button
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Labels, boxes and the descriptions beside them, one row each
        '
        Dim filas() As System.Windows.Forms.Control = {Me.Label1, Me.TextBox1, Me.Label8, Me.Label2, Me.TextBox5, Me.Label9, Me.Label3, Me.TextBox6, Nothing,
                                                       Me.Label4, Me.Fecha1, Nothing, Me.Label5, Me.TextBox7, Nothing, Me.Label6, Me.TextBox10, Me.Label10,
                                                       Me.Label7, Me.TxtMoneda1, Nothing}
        For i As Integer = 0 To filas.Length - 1 Step 3
            Dim y As Integer = 15 + (i \ 3) * 28
            filas(i).Location = New System.Drawing.Point(12, y + 3)
            filas(i).Size = New System.Drawing.Size(100, 17)
            filas(i + 1).Location = New System.Drawing.Point(118, y)
            filas(i + 1).Size = New System.Drawing.Size(110, 20)
            Me.Controls.Add(filas(i))
            Me.Controls.Add(filas(i + 1))
            If filas(i + 2) IsNot Nothing Then
                filas(i + 2).Location = New System.Drawing.Point(234, y + 3)
                filas(i + 2).Size = New System.Drawing.Size(220, 17)
                Me.Controls.Add(filas(i + 2))
            End If
        Next
        Me.Label1.Text = "Banco"
        Me.Label2.Text = "Moneda"
        Me.Label3.Text = "Nro. Cheque"
        Me.Label4.Text = "Vencimiento"
        Me.Label5.Text = "Librador"
        Me.Label6.Text = "Forma de Cobro"
        Me.Label7.Text = "Importe"
        Me.TextBox7.Size = New System.Drawing.Size(336, 20)
        Me.TxtMoneda1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Fecha1.Name = "Fecha1"
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Location = New System.Drawing.Point(272, 215)
        Me.cmdGrabar.Size = New System.Drawing.Size(88, 26)
        Me.cmdGrabar.Text = "&Grabar"
        '
        'cmdCancelar
        '
        Me.cmdCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancelar.Location = New System.Drawing.Point(366, 215)
        Me.cmdCancelar.Size = New System.Drawing.Size(88, 26)
        Me.cmdCancelar.Text = "&Cancelar"
        '
        'IngresoCheques
        '
        Me.AcceptButton = Me.cmdGrabar
        Me.CancelButton = Me.cmdCancelar
        Me.ClientSize = New System.Drawing.Size(470, 255)
        Me.Controls.Add(Me.cmdGrabar)
        Me.Controls.Add(Me.cmdCancelar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "IngresoCheques"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ingreso de Cheques"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
End Namespace
