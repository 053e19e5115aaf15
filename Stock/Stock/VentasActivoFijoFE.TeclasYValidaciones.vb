Namespace Stock
Partial Public Class VentasActivoFijoFE
    Inherits System.Windows.Forms.Form

#Region "Eventos"
    Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then TextBox7.Focus()
            If tecla = 43 And TextBox2.ReadOnly = False Then
                CargarCliente()
                tecla = 0
            End If
            If tecla = 42 And TextBox2.ReadOnly = False Then
                MdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                Else
                    TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then TextBox4.Focus()
        If tecla = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short = Asc(e.KeyChar), objSeek As Object
        objSeek = "0123456789" & vbCr & Chr(Keys.Back)
        If InStr(objSeek, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If Not tecla = Keys.Back Then
                If TextBox4.Text.Length = 15 And TextBox4.SelectedText.Length = 0 Then e.Handled = True
            End If
            If Not tecla = Keys.Back And (TextBox4.Text.Length = 3 Or TextBox4.Text.Length = 7) Then
                TextBox4.AppendText("-")
            End If
            If tecla = 13 Then
                TextBox17.Focus()
                Try
                    Me.TextBox17.Text = funcion.Descripcion_Tabla("NROTIMBRADO",
                     "DETPC", "IP", TextBox4.Text.Replace("-", "").Substring(3, 3), EmpCodigo)
                Catch ex As Exception

                End Try

                e.Handled = True
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox5.Focus()
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla >= 48 And tecla <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then TextBox5.AppendText("/")
        If tecla = 13 Then TextBox2.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 42 And TextBox6.ReadOnly = False Then
            MdBuscador.Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Label21.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True

        End If
        If tecla = 13 Then TextBox4.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then TxtMoneda2.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then TextBox2.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 42 And TextBox9.ReadOnly = False Then
            If cmdGrabar.Enabled = True Then BuscarProductos()
            e.Handled = True
        End If
        If tecla = 13 And TextBox9.ReadOnly = False Then
            If TextBox9.Text.Trim = "" Then
                If MsgBox("¿Desea Grabar la venta Contado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                    Button2_Click(Nothing, Nothing)
                    cmdGrabar.Focus()
                    Me.RadioButton1.Checked = True
                Else
                    If Label19.Text = "CLIENTE GENERAL" Then
                        Mensaje("El CLIENTE GENERAL, no puede comprar a crédito")
                    Else
                        Me.RadioButton2.Checked = True
                        cuotas()
                        NumericUpDown1.Focus()
                        Button2.Visible = False
                    End If
                End If
                Exit Sub
            Else
                etiquetaPesable = "0"
                If TextBox9.Text.Length = 13 Then
                    etiquetaPesable = TextBox9.Text.Substring(0, 2)
                    If etiquetaPesable = "20" Then
                        CodigoBarra()
                        TxtMoneda3.Focus()
                        Exit Sub
                    Else
                        TxtMoneda3.Focus()
                        Exit Sub
                    End If
                Else
                    TxtMoneda3.Focus()
                    Exit Sub
                End If
            End If
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then TxtMoneda3.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then TxtMoneda4.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub

    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then TxtMoneda6.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        If cmdGrabar.Enabled = True Then
            TextBox2.Text = TextBox2.Text.ToUpper
            Label19.Text = ""
            If TextBox2.Text = "" Then
                Mensaje("Debe cargar un Cliente")
                TextBox2.Focus()
                Exit Sub
            Else
                TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                If TextBox2.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    Exit Sub
                Else
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    listaprecio = sentFuncion.Validar_Tabla("CODLISTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    LimiteCredito = sentFuncion.TraeImporte("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    TextBox18.Text = sentFuncion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    ClienteExento = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    TextBox7.Text = ""
                    Label29.Text = ""
                    TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    If TextBox7.Tag = 0 Then
                        Mensaje("Codigo de vendedor no existe...Verifique!!!")
                        TextBox7.Focus()
                    Else
                        TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", CStr(TextBox7.Tag), EmpCodigo)
                        Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                        comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                    End If

                    '************************ RUTA *************************
                    TextBox20.Text = ""
                    Label36.Text = ""
                    TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    If TextBox20.Tag = 0 Then
                        Mensaje("El Cliente no posee una Ruta de Distribucion registrada")
                    Else
                        TextBox20.Text = sentFuncion.Descripcion_Tabla("NUMRUTA", "RUTAS", "CODRUTA", CStr(TextBox20.Tag), EmpCodigo)
                        Label36.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
                    End If

                    '*******LISTA DE PRECIO *******
                    TextBox21.Tag = listaprecio
                    TextBox21.Text = "" : Label39.Text = ""
                    If TextBox21.Tag = 0 Then
                        Mensaje("El Cliente no posee una lista de precio registrada...Verifique!!!")
                        TextBox2.Focus()
                    Else
                        TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", CStr(listaprecio), EmpCodigo)
                        Label39.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", CStr(listaprecio), EmpCodigo)
                    End If
                    TextBox23.Text = "" : Label41.Text = ""
                    If TextBox23.Tag = 0 Then
                        Mensaje("El Cliente no posee un repartidor registrado...Verifique!!!")
                    Else
                        TextBox23.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", CStr(TextBox23.Tag), EmpCodigo)
                        Label41.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", CStr(TextBox23.Tag), EmpCodigo)

                    End If
                    minimafecha = ""
                    saldocliente()
                    If TextBox13.Text = 1 Then
                        If minimafecha <> "" Then
                            Dim mifecha As Long = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))
                            If mifecha > VencimientoFactura Then Mensaje("El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!")
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "ELECTRONICO = 1 AND NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    Private Function TraerIpMaquina(ByVal puntoExpedicion As String) As String
        Select Case puntoExpedicion
            Case "001-001"
                Return "001"
            Case "001-002"
                Return "002"
            Case "001-003"
                Return "003"
            Case "001-004"
                Return "004"
            Case "001-005"
                Return "005"
            Case "001-007"
                Return "007"
            Case "003-001"
                Return "011"
            Case "003-002"
                Return "012"
        End Select
        Return "001"
    End Function
    Private Function VerificarValidezComprobante() As Boolean
        Dim documento As String = "", ipMaquina As String
        documento = TextBox4.Text.Replace("-", "")

        Try
            ipMaquina = TraerIpMaquina(Microsoft.VisualBasic.Left(TextBox4.Text, 7))
        Catch ex As Exception

        End Try
        documento = CStr(CInt(Microsoft.VisualBasic.Right(documento, 7)))

        If RangoDesde > CInt(documento) Then
            MsgBox("La numeración cargada es menor al especificado en el rango del comprobante, Favor verificar...", MsgBoxStyle.Critical, "Ventas")
            TextBox4.Text = ""
            TextBox3.Focus()
            Return False
        End If
        If RangoHasta < CInt(documento) Then
            MsgBox("La numeración cargada es mayor al especificado en el rango del comprobante, Favor verificar...", MsgBoxStyle.Critical, "Ventas")
            TextBox4.Text = ""
            TextBox3.Focus()
            Return False
        End If
        'verificar validez comprobante
        If validez <> "" AndAlso CDate(TextBox5.Text.Trim) > CDate(validez) Then
            MsgBox("La fecha del Numero de Timbrado de este comprobante ha pasado su fecha de validez, " & vbCrLf & " favor verificar el mismo", MsgBoxStyle.Critical, "Ventas")
            TextBox4.Text = ""
            TextBox3.Focus()
            Return False
        End If
        Return True
    End Function
    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated
        Try
            Dim codTipMov As Long, miVenta As Long
            Dim numero As String, numeroAjuste As String
            If cmdGrabar.Enabled = True Then
                If cmdGrabar.Text = "&Grabar" Then
                    If TextBox4.Text.Length > 0 Then
                        If TextBox4.Text.Length < 8 Then
                            Mensaje("El Número del Comprobante está incompleto")
                            TextBox4.Focus()
                            Exit Sub
                        End If
                        numero = TextBox4.Text.Substring(8, TextBox4.TextLength - 8)
                        If TextBox4.Text.Substring(3, 1) = "-" And TextBox4.Text.Substring(7, 1) = "-" Then
                            TextBox4.Text = TextBox4.Text.Substring(0, 8) & numero.PadLeft(7, "0")
                        End If
                        If TextBox4.Text.Substring(8, 7) = "0000000" Then
                            Mensaje("El Número del Comprobante no puede ser 0 (Cero)")
                            TextBox4.Focus()
                            TextBox4.Select(8, 7)
                            Exit Sub
                        End If
                        codTipMov = CLng(TextBox3.Tag)
                        miVenta = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text.Replace("-", ""), EmpCodigo & " AND CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & codTipMov & " ")

                        If miVenta = 0 Then
                            Mensaje("Codigo nuevo")
                            If Not VerificarValidezComprobante() Then
                                Exit Sub
                            End If
                        Else
                            If cmdGrabar.Text = "&Grabar" Then
                                TextBox1.Text = miVenta
                                If cmdGrabar.Enabled = True Then Mensaje("Comprobante ya Existe..!!!")
                                HabilitarBotones()
                                AsignarDataBindsBuscar(TextBox1.Text)
                                CargarDatos = True
                                CargarDetalle()
                                saldocliente()
                            End If
                        End If
                    Else
                        Mensaje("Debe ingresar un numero de comprobante")
                        TextBox4.Focus()
                    End If
                End If
            Else
                If TextBox4.Text.Length > 0 Then
                    'verificar validez de este comprobante
                    If TextBox3.Text.Length = 0 Then
                        Mensaje("Ingrese el Tipo de comprobante")
                        TextBox3.Focus()
                        Exit Sub
                    End If
                    codTipMov = CLng(TextBox3.Tag)
                    TextBox4.Text = TextBox4.Text.ToUpper
                    Dim FacturaCliente As Long = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTATIMBRADO", TextBox4.Text, EmpCodigo & "  AND CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & codTipMov & " ")
                    TextBox1.Text = FacturaCliente
                    If FacturaCliente = 0 Then
                        Mensaje("Comprobante no Existe!!!")
                        Exit Sub
                    Else
                        HabilitarBotones()
                        AsignarDataBindsBuscar(TextBox1.Text)
                        CargarDatos = True
                        CargarDetalle()
                        saldocliente()
                        Exit Sub
                    End If
                End If
            End If
            Exit Sub
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        Dim miMoneda As Long
        If cmdGrabar.Enabled = True Then
            Label21.Text = ""
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            If TextBox6.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox6.Focus()
                Exit Sub
            Else
                Dim desc As String
                desc = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                Label21.Text = desc
                DecimalMoneda()
                DecimalCotizacion()
                MonedaCotizacion()
            End If
        End If
    End Sub

#End Region

End Class
End Namespace
