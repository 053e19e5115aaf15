Namespace stock
''' <summary>
''' The customer screen's keys, as its copy ClienteSimple moves through the same boxes: Up and Down go
''' to the box above and below, Enter to the next box (showing the panel that holds it), keys outside
''' StringCadena are swallowed, and '*' searches the box's table (salesman, customer type, line of
''' business, account) and brings back its code, number and description.
''' </summary>
Partial Public Class Cliente

    ''' <summary>Each box with the boxes that Up, Down and Enter go to.</summary>
    Private Function Orden() As Control()()
        Return New Control()() {
            New Control() {TextBox5, TextBox4, Fecha1, TextBox17}, New Control() {TextBox14, TextBox13, TextBox23, TextBox23}, New Control() {TextBox16, Nothing, Nothing, TextBox21},
            New Control() {TextBox17, TextBox11, TextBox7, TextBox7}, New Control() {TextBox18, TextBox23, TextBox24, TextBox24}, New Control() {TextBox19, TextBox3, TextBox6, TextBox6},
            New Control() {TextBox25, TextBox6, TextBox1, Fecha1}, New Control() {TxtConta1, TxtMoneda3, TextBox16, TextBox16}, New Control() {TxtMoneda1, TextBox18, TxtMoneda2, TxtMoneda2},
            New Control() {TxtMoneda2, TxtMoneda1, TxtMoneda3, TxtMoneda3}, New Control() {FlatComboBox1, Nothing, Nothing, TextBox22}}
    End Function

    Private Sub Ir(ByVal caja As Control)
        Dim contenedor As Panel = TryCast(caja.Parent, Panel)
        If contenedor IsNot Nothing AndAlso Not contenedor.Visible Then Panel(contenedor)
        caja.Focus()
    End Sub

    Private Sub Flechas(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox5.KeyDown, TextBox14.KeyDown, TextBox17.KeyDown, TextBox18.KeyDown,
            TextBox19.KeyDown, TextBox25.KeyDown, TxtConta1.KeyDown, TxtMoneda1.KeyDown, TxtMoneda2.KeyDown
        If e.KeyCode <> Keys.Up AndAlso e.KeyCode <> Keys.Down Then Exit Sub
        Ir(Orden().First(Function(o) o(0) Is sender)(If(e.KeyCode = Keys.Up, 1, 2)))
        e.Handled = True
    End Sub

    Private Sub Teclas(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox5.KeyPress, TextBox14.KeyPress, TextBox16.KeyPress, TextBox17.KeyPress,
            TextBox18.KeyPress, TextBox19.KeyPress, TextBox25.KeyPress, TxtConta1.KeyPress, TxtMoneda1.KeyPress, TxtMoneda2.KeyPress, FlatComboBox1.KeyPress
        If InStr(StringCadena, e.KeyChar) = 0 Then e.Handled = True : Exit Sub
        If e.KeyChar = ChrW(Keys.Enter) Then Ir(Orden().First(Function(o) o(0) Is sender)(3))
        If e.KeyChar <> "*"c Then Exit Sub
        If sender Is TxtConta1 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =")
            If Campo_clave_tablas <> "0" Then
                TxtConta1.Tag = Campo_clave_tablas
                TxtConta1.SetText(Campo_numero_tablas)
                Label31.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
            Exit Sub
        End If
        Dim titulos As New Dictionary(Of Control, String) From {{TextBox14, "Buscar Vendedor"}, {TextBox19, "Buscar Tipo de Cliente"}, {TextBox25, "Buscar Rubro de Cliente"}}
        If Not titulos.ContainsKey(CType(sender, Control)) Then Exit Sub
        Dim codigo As Object() = Codigos().First(Function(c) c(0) Is sender)
        Dim sufijo As String = CStr(codigo(3))
        Buscar_Tabla(CStr(codigo(2)), "DES" & sufijo, "COD" & sufijo, "NUM" & sufijo, titulos(CType(sender, Control)))
        If Campo_clave_tablas <> "0" Then
            CType(sender, Control).Tag = Campo_clave_tablas
            CType(sender, Control).Text = Campo_numero_tablas
            CType(codigo(1), Control).Text = Campo_descripcion_tablas
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' While a customer is typed, its RUC (blank passes): the RUC of another customer, one over 20
    ''' characters, one without a dash or its check digit, or with a check digit that getDV does not
    ''' give for the number before the last dash is refused and emptied, as ClienteSimple checks it.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox5.Validated
        Dim ruc As String = TextBox5.Text
        If Not cmdGrabar.Enabled OrElse ruc.Trim = "" Then Exit Sub
        Dim guion As Integer = ruc.LastIndexOf("-")
        Dim falta As String = ""
        If sentFuncion.Validar_Tabla_cod_string("CODCLIENTE", "CLIENTES", "NUMCLIENTE <> '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND RUC ", ruc, EmpCodigo) Then
            Mensaje("Este RUC ya corresponde a otro Cliente... Verifique por favor")
        ElseIf ruc.Length > 20 Then
            falta = "La cantidad de dígitos ingresados supera al límite"
        ElseIf guion < 0 Then
            falta = "El formato ingresado es incorrecto"
        ElseIf ruc.Trim.EndsWith("-") Then
            falta = "Debe ingresar el dígito verificador"
        ElseIf ruc.Substring(guion + 1, 1) = Global.Funcion.Funcion.getDV(ruc.Substring(0, guion)) Then
            Exit Sub
        Else
            falta = "Dígito verificador incorrecto."
        End If
        If falta <> "" Then MsgBox(falta)
        TextBox5.Text = ""
        TextBox5.Focus()
    End Sub

End Class
End Namespace
