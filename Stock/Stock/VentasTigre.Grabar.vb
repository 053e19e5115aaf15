Option Compare Text

Namespace stock
Partial Public Class VentasTigre
    Inherits System.Windows.Forms.Form

    Private Sub Grabar()
        Dim trcfi As String
        Dim fesisinvVe As String
        Dim Ind As Integer
        Dim e As EventArgs

        trcfi = TextBox5.Text.Trim()
        fesisinvVe = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", 0, 1, True)
        If (CDate(fesisinvVe) > CDate(trcfi)) Then
            Dim dias As Long
            dias = CDate(fesisinvVe).Subtract(CDate(trcfi)).Days

            If dias > 0 Then
                MsgBox("Esto es una validaciòn del Servidor de la Casa Central.." + vbCrLf +
                "La Fecha de tu Màquina no es igual a la fecha del Servidor." + vbCrLf +
                "Consulte con el Departamento de Informàtica...", MsgBoxStyle.Critical, "Error")
                If (MsgBox("Eres Administrador?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes) Then
                    Dim clave As String
                    clave = InputBox("Ingrese su Password de Administrador")
                    If clave <> "" Then
                        If Not sentFuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", clave, 1, True) = 1 Then
                            TextBox5.Focus()
                            Exit Sub
                        End If
                    Else
                        TextBox5.Focus()
                        Exit Sub
                    End If
                Else
                    TextBox5.Focus()
                    Exit Sub
                End If
            Else
            End If
        ElseIf CDate(fesisinvVe) < CDate(trcfi) Then
            Dim dias As Long
            dias = CDate(trcfi).Subtract(CDate(fesisinvVe)).Days

            If dias > 0 Then
                MsgBox("Esto es una validaciòn del Servidor de la Casa Central.." + vbCrLf +
                "La Fecha de tu Màquina no es igual a la fecha del Servidor." + vbCrLf +
                "Consulte con el Departamento de Informàtica...", MsgBoxStyle.Critical, "Error")
                If MsgBox("Eres Administrador?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                    Dim clave As String
                    clave = InputBox("Ingrese su Password de Administrador")
                    If clave <> "" Then
                        If Not sentFuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", clave, 1, True) = 1 Then
                            TextBox5.Focus()
                            Exit Sub
                        End If
                    Else
                        TextBox5.Focus()
                        Exit Sub
                    End If
                Else
                    TextBox5.Focus()
                    Exit Sub
                End If
            Else
            End If
        End If
        If TextBox20.Tag = 0 Then
            Mensaje("Ingrese una condición de pago") : TextBox20.Focus() : Exit Sub
        End If
        If TextBox30.Text = "" And TextBox13.Text = 0 Then
            Mensaje("Ingrese la Condicion de Venta") : TextBox30.Focus() : Exit Sub
        End If
        If TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda") : TextBox6.Focus() : Exit Sub
        End If

        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion") : TxtMoneda1.Focus() : Exit Sub
        Else
            If Val(TxtMoneda1.Text) = 0 Then
                Mensaje("La cotizacion no puede ser 0") : TxtMoneda1.Focus() : Exit Sub
            End If
        End If

        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion") : TxtMoneda2.Focus() : Exit Sub
        Else
            If Val(TxtMoneda2.Text) = 0 Then
                Mensaje("La cotizacion no puede ser 0") : TxtMoneda2.Focus() : Exit Sub
            End If
        End If
        If TextBox4.TextLength <> 13 Then
            Mensaje("El número de comprobante debe tener 13 digitos") : TextBox4.Focus() : Exit Sub
        End If
        If TxtMoneda17.Text > 50 Then
            confirmardescuento()
            If sino = "NO" Then
                TxtMoneda17.Focus() : Exit Sub
            Else
            End If
        End If
        If detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ") : Exit Sub
        Else
            Dim cantidadreg As Integer
            cantidadreg = detVentas.Rows.Count

            For Ind = 1 To cantidadreg
                ultimoinventario = ""
                ultimoinventario = sentFuncion.fechaUltimoInventario(detVentas.Rows(Ind - 1).Item("codproducto"), TextBox17.Tag)
                If ultimoinventario <> "" Then
                    If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                        Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " + detVentas.Rows(Ind - 1).Item("codigo") + "...!")
                        TextBox9.Focus() : Exit Sub
                    End If
                End If
            Next
            If SentCierreCaja.VerificarCierreFecha(1, EmpCodigo, TextBox5.Text, "=") Then
                confirmarCierreCaja()
                If sino = "NO" Or sino = "" Then
                    Exit Sub
                End If
            End If
            If (detVentas.Rows.Count > 20 And EstadoDetalle = 0) Then
                MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "** 20 líneas de detalle" & vbCrLf & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                Exit Sub
            End If
            TxtMoneda17_Click(TxtMoneda17.Text, e)
            TxtMoneda17_Validated(TxtMoneda17.Text, e)
            autorizadescu = 1
            porcen = TxtMoneda17.Text
            Dim sumadearticulos, porcio As Decimal

            '***CONTROL DE  EL MONTO DE DESCUENTO ** 22-4-2013**
            sumadearticulos = TxtMoneda9.Text
            porcio = TxtMoneda10.Text
            If Math.Round(sumadearticulos * porcen / 100, canDecimales) - porcio > 2 Then
                MsgBox("ATENCION !!!!!... ESPERE A QUE PROCESE EL DESCUENTO!!!", MsgBoxStyle.Critical, "Control de Proceso")
                TxtMoneda17.Focus() : Exit Sub
            End If

            Dim impresion As Integer = 0

            If TextBox13.Text = 1 Then
                autorizavenci = 0
                Dim diferenciafechas As Long

                If minimafecha <> "" Then
                    diferenciafechas = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))

                    If diferenciafechas > VencimientoFactura Then
                        autorizavenci = sentFuncion.Validar_Tabla("AUTORIZAVENCIMIENTO", "AUTORIZACION", "IP", IpMaquina, CStr(EmpCodigo & " AND CODSUCURSAL = " & SucCodigo & " AND CODCLIENTE = " & TextBox2.Tag & "  "), True)

                        If autorizavenci = 0 Then
                            sentautorizacion.Solicitud_NUEVA_Condicion(IpMaquina, EmpCodigo, SucCodigo, TextBox20.Tag, TextBox2.Tag, UsuCodigo, TxtMoneda12.TxtMonedaBase, TxtMoneda17.Text, True, False, False)
                            impresion = 1
                        Else

                        End If
                    End If
                End If
                If ControlLimite = 1 Then
                    Dim limitetotal As Decimal = 0
                    Dim cotizacion, importetotal As Decimal
                    cotizacion = TxtMoneda1.Text
                    importetotal = TxtMoneda12.Text
                    limitetotal = totalsaldo + (importetotal * cotizacion)

                    If limitetotal > LimiteCredito Then
                        autorizalimi = sentFuncion.Validar_Tabla("AUTORIZALIMITE", "AUTORIZACION", "IP", IpMaquina, CStr(EmpCodigo & " AND CODSUCURSAL = " & SucCodigo & " AND CODCLIENTE = " & TextBox2.Tag & "  "), True)

                        If autorizalimi = 0 Then
                            sentautorizacion.Solicitud_NUEVA_Condicion(IpMaquina, EmpCodigo, SucCodigo, TextBox20.Tag, TextBox2.Tag, UsuCodigo, TxtMoneda12.TxtMonedaBase, TxtMoneda17.Text, False, True, False)
                            If impresion = 1 Then
                                impresion = 3
                            Else
                                impresion = 2
                            End If

                        Else
                        End If
                    End If
                End If

                Select Case impresion
                    Case 1
                        Dim men As String
                        men = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"
                        MessageBox.Show(men)
                        Exit Sub
                    Case 2
                        Dim men As String
                        men = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                        MessageBox.Show(men)
                        Exit Sub
                    Case 3
                        Dim men As String
                        men = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"
                        MessageBox.Show(men)
                        Exit Sub
                End Select

            End If
            TextBox22.Text = ""
            If TextBox13.Text = 1 Then
                If detCobranza.Rows.Count = 0 Then

                    CargarVencimiento()

                    If IsDate(TextBox22.Text) Then
                        TextBox22.Text = CDate(TextBox22.Text)
                        GeneraCuotas()
                    Else
                        Mensaje("Configurar en ventas el Vencimiento de facturas")
                    End If
                Else
                    'Actualiza los totales del Detalle Cobranza**********************************************
                    MakeTotalesCobranza2()
                    If CDec(TxtMoneda14.Text) <> CDec(Me.TxtMoneda12.Text) Then
                        Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                        CargarFormaPago = 3
                        RadioButton2.Focus()
                        Exit Sub
                    End If

                End If
            Else
                MakeDataStyleCobranza()
                myDataSet2 = New DataSet("detCobranza")
                DgCuotas.DataSource = myDataSet2.tables("detCobranza")
            End If

            UsuarioVenta = 0
            Using f As New AccesoAutorizado
            f.ShowDialog()

            If f.Tag = True Then
                ModuloCodigo = "Ventas"
                If sentFuncion.Entrar_OpciondeMenu(f.TextBox1.Tag, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                    MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso") : Exit Sub
                End If
                UsuarioVenta = f.TextBox1.Tag

                If TxtMoneda27.Text.Length > 0 Then
                    descuentaPrecioNeto()
                End If


                If Not TextBox13.Text = 1 Then
                    sino = ""

                    If porcen > 0 Then
                        confirmarImpresiondescuento()
                    End If
                End If
                TextBox1.Text = sentVentas.insertar(TextBox24.Text, TextBox20.Tag, TextBox6.Tag, UsuarioVenta, EmpCodigo, TextBox17.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, CDate(TextBox5.Text), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, TextBox7.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, IpMaquina, tipoprecio, TextBox18.Text, IpMaquinafinal, codcompro, TextBox26.Tag, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox30.Text, tipoventaneta, SucursalTimbrado, PuntoExpedicion, IMPDESC1, presuParaRemision, dtRemision, 0, TextBox30.Tag, 1, NroVersion, 1, 0, "", Nothing, "0", "0", "0")

                If TextBox1.Text = 0 Then Mensaje("El registro no se ha grabado, vuelva a intentarlo") : Exit Sub
                numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo, True)
                If numero <> "" Then

                    TextBox4.Text = numero

                    Dim sino As New frmMensaje
                    sino.cmdNo.Visible = False
                    sino.cmdSi.Location = New Point(144, 104)
                    sino.lblmensaje2.Visible = True
                    sino.lblmensaje2.Text = "FACTURA N°: " & Mid(numero, numero.Length - 5, 6)
                    sino.cmdSi.Text = "Ok"
                    sino.ShowDialog()

                    If sino.DialogResult = Windows.Forms.DialogResult.Yes Then
                        sino.Dispose() : sino.cmdSi.Text = "Si"
                    End If
                    sino.lblmensaje2.Visible = False
                    sino.Dispose()
                Else
                    Mensaje("Registro grabado correctamente")
                End If
            Else
                MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso") : Exit Sub
            End If
            End Using
            CheckBox1.Enabled = True
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            TextBox2.ReadOnly = False
            HabilitarBotones()
            cmdNuevo.Focus()

            CargarDatos = True
            If Not sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If

            If autorizavenci = 1 Or autorizalimi = 1 Or autorizadescu = 1 Then
                If Not sentautorizacion.Limpiar(IpMaquina, EmpCodigo, SucCodigo, UsuCodigo) Then
                    Mensaje("Ha ocurrido un error al tratar de modificar")
                End If
            End If

            If Val(TextBox13.Text) = 1 And TextBox3.Text = "CRE" Then
                ImprimirComprobante2()
            Else
                If TextBox3.Text <> "CON" Or TextBox3.Text = "CRE" Then
                    ImprimirComprobante()
                End If
            End If
            Nuevo()
        End If
    End Sub
    Private Sub PrimerVencimiento()
        frecuencia = 0 : cantidadcuotas = 0
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento : cantidadcuotas = 0
        Else
            cantidadcuotas = (diasVencimiento / 30)
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30 : cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If
        End If
        NumericUpDown1.Value = cantidadcuotas

        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)

    End Sub
    Private Sub Cancelar()
        Dim d As New frmMensaje
        d.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"

        d.cmdNo.Select()
        d.ShowDialog()

        If d.DialogResult = Windows.Forms.DialogResult.Yes Then

            If Not sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If


            If autorizavenci = 1 Or autorizalimi = 1 Or autorizadescu = 1 Then
                If Not sentautorizacion.Limpiar(IpMaquina, EmpCodigo, SucCodigo, UsuCodigo) Then
                    Mensaje("Ha ocurrido un error al tratar de modificar")
                End If
            End If

            detVentas.Clear() : limpiar() : limpiarDetalle()
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            CheckBox1.Enabled = True
            HabilitarBotones()
            CargarDatos = True
            cmdNuevo.Focus()
        End If
        d.Dispose()
    End Sub
End Class
End Namespace
