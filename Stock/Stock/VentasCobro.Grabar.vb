Namespace Stock
Partial Public Class VentasCobro
    Inherits System.Windows.Forms.Form

    Private Sub Grabar()
        Dim alicuotaIva As Integer
        alicuotaIva = funcion.ExecuteScalar("SELECT ISNULL(IVA_VENTAS,0)  FROM CONPARAMETRO WHERE CODEMPRESA =  '" & EmpCodigo & "' ")
        Dim alicuotaIre As Integer
        alicuotaIre = funcion.ExecuteScalar("SELECT ISNULL(IRE_VENTAS,0) FROM CONPARAMETRO WHERE CODEMPRESA =   '" & EmpCodigo & "' ")
        Dim alicuotairp As Integer
        alicuotairp = funcion.ExecuteScalar("SELECT ISNULL(IRP_RSP_VENTAS,0) FROM CONPARAMETRO WHERE CODEMPRESA =   '" & EmpCodigo & "' ")
        Dim Noimputa As Integer
        Noimputa = funcion.ExecuteScalar("SELECT ISNULL(NOIMPUTA_VENTAS,0) FROM CONPARAMETRO WHERE CODEMPRESA =    '" & EmpCodigo & "' ")
        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
        Else
            If TextBox6.Tag = 0 Then
                Mensaje("Ingrese una Moneda")
                TextBox6.Focus()
            Else
                If TxtMoneda1.Text = "" Then
                    Mensaje("Ingrese una Cotizacion")
                    TxtMoneda1.Focus()
                    Exit Sub
                Else
                    If Val(TxtMoneda1.Text) = 0 Then
                        Mensaje("La cotizacion no puede ser 0")
                        TxtMoneda1.Focus()
                        Exit Sub
                    End If
                End If
                If TxtMoneda2.Text = "" Then
                    Mensaje("Ingrese una Cotizacion")
                    TxtMoneda2.Focus()
                    Exit Sub
                Else
                    If Val(TxtMoneda2.Text) = 0 Then
                        Mensaje("La cotizacion no puede ser 0")
                        TxtMoneda2.Focus()
                        Exit Sub
                    End If
                End If
                If detVentas.Rows.Count = 0 Then
                    Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
                Else
                    If TextBox21.Tag = 0 Then
                        Mensaje("Ingrese una Lista de Precio")
                        TextBox21.Focus()
                    Else
                        If TextBox13.Text = 1 Then
                            Dim CasoVenci As Integer = 0
                            Dim dias As Long

                            autorizavenci = 0
                            If minimafecha <> "" Then
                                dias = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))
                                If dias > VencimientoFactura Then
                                    autorizavenci = sentFuncion.Validar_Tabla("AUTORIZAVENCIMIENTO", "AUTORIZACION", "IP", IpMaquina, EmpCodigo & " AND CODSUCURSAL = " & SucCodigo & " AND CODCLIENTE = " & TextBox2.Tag & " AND TOTALFACTURA = " & TxtMoneda12.TxtMonedaBase & " ")
                                    If autorizavenci = 0 Then
                                        sentautorizacion.Solicitud(IpMaquina, EmpCodigo, SucCodigo, TextBox2.Tag, UsuCodigo, TxtMoneda12.TxtMonedaBase, True, False, False)
                                        CasoVenci = 1
                                    End If
                                End If

                            End If
                            Dim Limaxi As Decimal
                            Dim Mone1 As Decimal
                            Dim Mone2 As Decimal
                            If ControlLimite = 1 Then
                                Limaxi = 0
                                Mone1 = TxtMoneda1.Text
                                Mone2 = TxtMoneda12.Text
                                Limaxi = totalsaldo + totalcheques + (Mone2 * Mone1)
                                If Limaxi > LimiteCredito Then
                                    autorizalimi = sentFuncion.Validar_Tabla("AUTORIZALIMITE", "AUTORIZACION", "IP", IpMaquina, EmpCodigo & " AND CODSUCURSAL = " & SucCodigo & " AND CODCLIENTE = " & TextBox2.Tag & " AND TOTALFACTURA = " & TxtMoneda12.TxtMonedaBase & " ")
                                    If autorizalimi = 0 Then
                                        sentautorizacion.Solicitud(IpMaquina, EmpCodigo, SucCodigo, TextBox2.Tag, UsuCodigo, TxtMoneda12.TxtMonedaBase, False, True, False)
                                        If CasoVenci = 1 Then
                                            CasoVenci = 3
                                        Else
                                            CasoVenci = 2
                                        End If
                                    End If
                                End If
                            End If
                            Select Case CasoVenci
                                Case 1
                                    Dim mensa As String
                                    mensa = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"
                                    MessageBox.Show(mensa)
                                    Exit Sub
                                Case 2
                                    Dim mensa As String
                                    mensa = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                                    MessageBox.Show(mensa)
                                    Exit Sub
                                Case 3
                                    Dim mensa As String
                                    mensa = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"
                                    MessageBox.Show(mensa)
                                    Exit Sub
                            End Select
                        End If
                        TextBox22.Text = ""
                        If TextBox13.Text = 1 Then
                            If detCobranza.Rows.Count = 0 Then
                                cuotas()
                                Exit Sub
                            Else
                                MakeTotalesCobranza2()
                                If CDec(TxtMoneda14.Text) <> CDec(TxtMoneda12.Text) Then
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

                        If TextBox13.Text = 0 Then
                            If totalcobrado < CDec(TxtMoneda12.Text) Then
                                Mensaje("El importe total cobrado debe coincidir con el importe total del Comprobante")
                                Exit Sub
                            End If
                        End If
                        UsuarioVenta = UsuCodigo
                        If cmdGrabar.Text = "&Grabar" Then
                            Dim numventaTimbrado As String = sentFuncion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMVENTATIMBRADO", TextBox4.Text, EmpCodigo)
                            If numventaTimbrado = TextBox4.Text Then
                                Mensaje("Comprobante ya Existe")
                                Exit Sub
                            End If
                        End If
                        If TxtMoneda27.Text.Length > 0 Then
                            descuentaPrecioNeto()
                        End If
                        CalculaPromedioComision()
                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = sentVentas.insertar(TextBox6.Tag, UsuarioVenta, EmpCodigo, txtNumSucursal.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, "0", TextBox7.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, IpMaquina, tipoprecio, TextBox18.Text, IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, NroTimbrado, NumCaja, vuelto, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, CodCobrador, StockNegativo, _NroTimbrado, alicuotaIva, alicuotaIre, alicuotairp, Noimputa, Val(lblPedido.Tag), 0, 0, "0")
                            If TextBox1.Text = 0 Then
                                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                                Exit Sub
                            Else
                                'Leer numero de comprobante luego de insertar
                                numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
                                If numero <> TextBox4.Text Then
                                    Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                                Else
                                    Mensaje("Registro grabado correctamente")
                                End If
                            End If
                        End If
                        If cmdGrabar.Text = "&GrabarMod." Then
                            If (sentVentas.Modificar(TextBox1.Text, TextBox6.Tag, UsuarioVenta, EmpCodigo, txtNumSucursal.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, "0", TextBox7.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, IpMaquina, tipoprecio, TextBox18.Text, IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, 0)) Then
                                Mensaje("Registro grabado correctamente")
                            Else
                                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                                Exit Sub
                            End If
                        End If
                        CheckBox1.Enabled = True
                        GroupBox2.Enabled = True
                        GroupBox7.Enabled = True
                        HabilitarBotones()
                        Me.cmdNuevo.Focus()
                        CargarDatos = True
                        If Not sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, UsuCodigo) Then
                            Mensaje("Ha ocurrido un error al tratar de modificar")
                        End If
                        If autorizavenci = 1 Or autorizalimi = 1 Then
                            If Not sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo) Then
                                Mensaje("Ha ocurrido un error al tratar de modificar")
                            End If
                        End If
                        If TextBox3.Tag = RANGOCOMPROBANTE Then
                            ImprimirComprobante()
                        ElseIf TextBox3.Tag = RANGOTICKET Then
                            Imprimir_Ticket()
                        End If
                        Nuevo()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub ConfirmarVendedor()
        Dim mensaje As New frmMensajeSiNo
        sino = ""
        mensaje.TextBox19.Focus()
        mensaje.Text = "ADVERTENCIA "
        mensaje.Label35.Text = "ESTA VENTA DEBE SER GRABADA CON VENDEDOR Nº -- " & 1 & " -- "
        mensaje.Label1.Text = "--- CONFIRME ESTE CAMBIO ---"
        mensaje.ShowDialog()
        sino = mensaje.TextBox19.Text.Trim.ToUpper
        mensaje.Dispose()
    End Sub


    Private Sub PrimerVencimiento()

        frecuencia = 0
        cantidadcuotas = 0
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = diasVencimiento / 30
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If
        End If
        NumericUpDown1.Value = CDec(cantidadcuotas)
        TextBox22.Text = CStr(CDate(TextBox5.Text).AddDays(CDbl(frecuencia)))
    End Sub

    Private Sub Cancelar()
        Dim mensaje As New frmMensaje
        mensaje.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        mensaje.cmdNo.Select()
        mensaje.ShowDialog()
        If mensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            If Not sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, UsuCodigo) Then
                Principal.Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
            If autorizavenci = 1 Or autorizalimi = 1 Then
                If Not sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo) Then
                    Principal.Mensaje("Ha ocurrido un error al tratar de modificar")
                End If
            End If
            detVentas.Clear()
            limpiar()
            limpiarDetalle()
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            CheckBox1.Enabled = True
            HabilitarBotones()
            CargarDatos = True
            Me.cmdNuevo.Focus()
        End If
        TextBox3.Focus()
        mensaje.Dispose()
    End Sub

    Private Sub Eliminar()
        If UsuNivel = 1 Then

            If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
            ElseIf sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
            ElseIf sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja")
            ElseIf sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " " & "And CODCONVENTAS Is NOT NULL ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas")
            ElseIf sentFuncion.Validar_Tabla("CODVENTA", "DOCUMENTOSENTREGADOS", "CODVENTA", TextBox1.Text, EmpCodigo) > 0 Then
                Mensaje("Esta venta no se puede eliminar porque fue ingresada en la Planilla de Cobranza/Repartidor")
            ElseIf sentFuncion.Validar_Tabla("CODVENTA", "DEVOLUCION", "CODVENTA", TextBox1.Text, EmpCodigo) > 0 Then
                Mensaje("Esta venta no se puede eliminar porque tiene una Devolución")
            Else

                Dim estadobo As Long = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
                Dim mensaje As New frmMensaje
                mensaje.lblMensaje.Text = "Desea eliminar el Comprobante"
                mensaje.ShowDialog()
                If mensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                    If sentVentas.eliminar(Val(TextBox1.Text), txtNumSucursal.Tag, detVentas, detCobranza, UsuCodigo, EmpCodigo, TextBox4.Text, CLng(TextBox3.Tag), CLng(TextBox6.Tag), CLng(TextBox2.Tag), TxtMoneda12.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, estadobo, TextBox5.Text) Then
                        Principal.Mensaje("Registro eliminado correctamente")
                        limpiar()
                        CargarDatos = True
                        VerificarDatos()
                        limpiarDetalle()
                    Else
                        Principal.Mensaje("El registro no se ha eliminado")
                    End If
                End If
                mensaje.Dispose()
            End If
        Else
            MsgBox("No posee privilegios necesarios en el Sistema para borrar esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
            Exit Sub
        End If
        Me.cmdNuevo.Focus()
    End Sub

    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub


    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            If SucCodigoPertenece = "NULL" Then
                dsRecorrer = sentVentas.DsRecorrerCodigo(EmpCodigo, tipoprecio, "N")
            Else
                dsRecorrer = sentVentas.DsRecorrerCodigoSursalPertenece(EmpCodigo, tipoprecio, SucCodigoPertenece, "N")
                txtNumSucursal.ReadOnly = True
            End If
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub


End Class
End Namespace
