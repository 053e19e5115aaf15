Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CuentaProductoSucursal
    Inherits MantenimientoDetalle

    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'the branch (TextBox3, Label4) and its five accounts of the chart: the number typed in the
        'box, the account's description in the label beside it
        '
        Dim cajas() As System.Windows.Forms.TextBox = {Me.TextBox3, Me.TextBox4, Me.TextBox5, Me.TextBox6, Me.TextBox7, Me.TextBox8}
        Dim etiquetas() As System.Windows.Forms.Label = {Me.Label4, Me.Label5, Me.Label6, Me.Label7, Me.Label8, Me.Label9}
        Dim textos() As String = {"Sucursal", "Cuenta Mercadería", "Cuenta Costo", "Cuenta Venta Privado", "Cuenta Venta Público", "Cuenta Venta Exenta"}
        For i As Integer = 0 To cajas.Length - 1
            Dim titulo As New System.Windows.Forms.Label With {.Location = New System.Drawing.Point(8, 48 + 24 * i), .Size = New System.Drawing.Size(144, 20), .Text = textos(i)}
            cajas(i).Location = New System.Drawing.Point(160, 48 + 24 * i)
            cajas(i).Name = "TextBox" & (i + 3)
            cajas(i).Size = New System.Drawing.Size(104, 20)
            cajas(i).TabIndex = 2 + i
            etiquetas(i).Location = New System.Drawing.Point(272, 48 + 24 * i)
            etiquetas(i).Name = "Label" & (i + 4)
            etiquetas(i).Size = New System.Drawing.Size(280, 20)
            Me.Controls.Add(titulo)
            Me.Controls.Add(cajas(i))
            Me.Controls.Add(etiquetas(i))
        Next
        '
        'dgdatos
        '
        Me.dgdatos.Location = New System.Drawing.Point(8, 200)
        '
        'CuentaProductoSucursal
        '
        Me.ClientSize = New System.Drawing.Size(712, 368)
        Me.Label1.Text = "Producto"
        Me.Name = "CuentaProductoSucursal"
        Me.Text = "Cuenta-Producto Sucursal"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
