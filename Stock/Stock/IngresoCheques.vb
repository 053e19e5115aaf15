Namespace Stock
''' <summary>
''' Takes in the cheque that a register cashes (Egresos, concept CHE paid in EFE): the caller puts
''' the amount in TxtMoneda1 and, after the dialog, reads the bank (TextBox1.Tag), the currency
''' (TextBox5.Tag), the number (TextBox6.Text), the payment method (TextBox10.Tag) and whether the
''' cheque was recorded (TextBox6.Tag "1"). The same instance is shown again for the next cheque.
''' </summary>
Partial Public Class IngresoCheques
    Private sentIngresoCheque As New sentIngresoCheques.IngresoCheque

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Each showing starts a new cheque, for the amount the caller set.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Not Visible Then Return
        For Each caja As TextBox In {TextBox1, TextBox5, TextBox6, TextBox7, TextBox10}
            caja.Text = ""
            caja.Tag = 0
        Next
        TextBox6.Tag = "0"
        Label8.Text = "" : Label9.Text = "" : Label10.Text = ""
        Fecha1.FechaDate = Today
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TextBox1.Focus()
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.Validated
        Buscar(TextBox1, Label8, "CODBANCO", "BANCO", "NUMBANCO", "DESBANCO")
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox5.Validated
        Buscar(TextBox5, Label9, "CODMONEDA", "MONEDA", "NUMMONEDA", "DESMONEDA")
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox10.Validated
        Buscar(TextBox10, Label10, "CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", "DESFORCOBRO")
    End Sub

    ''' <summary>
    ''' The code typed is looked up in the company's table: Tag gets its key (0 when there is none)
    ''' and the label its description.
    ''' </summary>
    Private Sub Buscar(ByVal caja As TextBox, ByVal descripcion As Label, ByVal clave As String, ByVal tabla As String, ByVal numero As String, ByVal nombre As String)
        caja.Tag = 0
        descripcion.Text = ""
        If caja.Text.Trim = "" Then Return
        caja.Tag = Principal.funcion.Validar_Tabla(clave, tabla, numero, caja.Text.Trim, CStr(Principal.EmpCodigo))
        If caja.Tag = 0 Then
            Principal.Mensaje("Código no existe...")
        Else
            descripcion.Text = Principal.funcion.Descripcion_Tabla(nombre, tabla, numero, caja.Text.Trim, CStr(Principal.EmpCodigo))
        End If
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrabar.Click
        If Val(TextBox1.Tag) = 0 Then
            Principal.Mensaje("Ingrese un Banco")
            TextBox1.Focus()
        ElseIf Val(TextBox5.Tag) = 0 Then
            Principal.Mensaje("Ingrese una Moneda")
            TextBox5.Focus()
        ElseIf TextBox6.Text.Trim = "" Then
            Principal.Mensaje("Ingrese el Nro. de Cheque")
            TextBox6.Focus()
        ElseIf Fecha1.FechaCadena = "" Then
            Principal.Mensaje("Ingrese la fecha de vencimiento")
            Fecha1.Focus()
        ElseIf Val(TextBox10.Tag) = 0 Then
            Principal.Mensaje("Ingrese una Forma de Cobro")
            TextBox10.Focus()
        ElseIf TxtMoneda1.ValorDecimal <= 0 Then
            Principal.Mensaje("El importe debe ser mayor que 0")
            TxtMoneda1.Focus()
        ElseIf sentIngresoCheque.Insertar(CLng(TextBox1.Tag), TextBox6.Text.Trim, CLng(TextBox5.Tag), CLng(TextBox10.Tag), TxtMoneda1.TxtMonedaBase, Fecha1.FechaCadena,
                                          TextBox7.Text.Trim, Principal.SucCodigo, Principal.UsuCodigo, Principal.EmpCodigo) Then
            TextBox6.Text = TextBox6.Text.Trim
            TextBox6.Tag = "1"
            DialogResult = DialogResult.OK
        Else
            Principal.Mensaje("El cheque no se ha guardado")
        End If
    End Sub
End Class
End Namespace
