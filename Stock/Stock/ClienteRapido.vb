Namespace Stock
''' <summary>
''' The quick new customer of the sales screens (the "+" key on the customer box): number (TextBox1),
''' name (TextBox2), surname (TextBox3), RUC (TextBox4) and identity card (TextBox5). The callers may
''' fill the number and the card, and give the branch (codSucursal, whose zone the customer takes),
''' the collector (codCobrador) and their popup (win). Grabar adds the customer as the counter's
''' customer screen does (Clientes.InsertarMostrador) and closes with OK; the callers then read the
''' number and "surname name".
''' </summary>
Public Class ClienteRapido
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    ' The counter screens disable it with the other boxes when they open a known customer; the dialog shows no sixth box.
    Friend WithEvents TextBox17 As New System.Windows.Forms.TextBox

    Public codSucursal As Long
    Public codCobrador, codVendedor As Long
    Public win As WinPopup.WinPopup
    Private sentClientes As New SentClientes.Clientes

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.cmdGrabar = New System.Windows.Forms.Button
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Dim etiquetas() As System.Windows.Forms.Label = {Label1, Label2, Label3, Label4, Label5}
        Dim cajas() As System.Windows.Forms.TextBox = {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5}
        Dim textos() As String = {"Número", "Nombre", "Apellido", "RUC", "Cédula"}
        For i As Integer = 0 To 4
            etiquetas(i).Location = New System.Drawing.Point(12, 12 + i * 26)
            etiquetas(i).Size = New System.Drawing.Size(80, 20)
            etiquetas(i).Text = textos(i)
            etiquetas(i).TextAlign = System.Drawing.ContentAlignment.MiddleRight
            cajas(i).CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
            cajas(i).Location = New System.Drawing.Point(100, 12 + i * 26)
            cajas(i).Size = New System.Drawing.Size(220, 20)
            cajas(i).TabIndex = i
        Next
        Me.cmdGrabar.Location = New System.Drawing.Point(144, 146)
        Me.cmdGrabar.Size = New System.Drawing.Size(84, 23)
        Me.cmdGrabar.TabIndex = 5
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancelar.Location = New System.Drawing.Point(236, 146)
        Me.cmdCancelar.Size = New System.Drawing.Size(84, 23)
        Me.cmdCancelar.TabIndex = 6
        Me.cmdCancelar.Text = "&Cancelar"
        Me.CancelButton = Me.cmdCancelar
        Me.ClientSize = New System.Drawing.Size(336, 182)
        Me.Controls.AddRange(etiquetas)
        Me.Controls.AddRange(cajas)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdGrabar, Me.cmdCancelar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClienteRapido"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cliente Nuevo"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Required: the number, the surname, and the card or the RUC; a number that another customer
    ''' has is refused. The zone is the branch's; the seller, the collector (unless the caller gave
    ''' one) and the customer type are the first ones (number 1, type 2), as on the counter's
    ''' customer screen.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un Código", win) : TextBox1.Focus()
        ElseIf TextBox3.Text.Trim = "" Then
            Mensaje("Ingrese un Apellido", win) : TextBox3.Focus()
        ElseIf TextBox5.Text.Trim = "" And TextBox4.Text.Trim = "" Then
            Mensaje("Ingrese el Numero de Cédula o el Registro Unico del Contribuyente", win) : TextBox5.Focus()
        ElseIf funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox1.Text.Trim, EmpCodigo) <> 0 Then
            Mensaje("El Número de Cliente ya existe", win) : TextBox1.Focus()
        Else
            Dim codZona As Long = funcion.Validar_Tabla("CODZONA", "SUCURSAL", "CODSUCURSAL", codSucursal, EmpCodigo)
            If codVendedor = 0 Then codVendedor = funcion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", "1", EmpCodigo)
            If codCobrador = 0 Then codCobrador = funcion.Validar_Tabla("CODCOBRADOR", "COBRADOR", "NUMCOBRADOR", "1", EmpCodigo)
            Dim codTipoCliente As Long = funcion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", "2", EmpCodigo)
            If sentClientes.InsertarMostrador(TextBox1.Text.Trim, TextBox2.Text.Trim, TextBox3.Text.Trim, UsuCodigo, EmpCodigo, "0", codZona, codCobrador, codVendedor, codTipoCliente,
                                             TextBox5.Text.Trim, TextBox4.Text.Trim, "", "", "", "", "", "", "0", Format(Today, "dd/MM/yyyy"), "0", "", 0, "0", 0, 0, 0, 0, 0,
                                             "0", "0", "0", "0", "0", "0", "0", "0", "", 0) > 0 Then
                Mensaje("Registro guardado correctamente", win)
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                Mensaje("El registro no se ha guardado", win)
            End If
        End If
    End Sub
End Class
End Namespace
