Imports SentVentas
Imports BD.Database
Imports System.Data.SqlClient
Imports Funcion
Imports SentRangoComprobanteDetalle
Imports SentAutorizacion
Imports FacturacionElectronica

Namespace Stock
Partial Public Class VentasActivoFijoFE
    Inherits System.Windows.Forms.Form

#Region " Controles "

#End Region

#Region " Variables "

#End Region

#Region " Funciones "

    Private Sub Grabar()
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
                Else
                    If Val(TxtMoneda1.Text) = 0 Then
                        Mensaje("La cotizacion no puede ser 0")
                        TxtMoneda1.Focus()
                    Else
                        If TxtMoneda2.Text = "" Then
                            Mensaje("Ingrese una Cotizacion")
                            TxtMoneda2.Focus()
                        Else
                            If Val(TxtMoneda2.Text) = 0 Then
                                Mensaje("La cotizacion no puede ser 0")
                                TxtMoneda2.Focus()
                            Else
                                If detVentas.Rows.Count = 0 Then
                                    Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
                                    Exit Sub
                                End If
                                If TextBox21.Tag = 0 Then
                                    Mensaje("Ingrese una Lista de Precio")
                                    TextBox21.Focus()
                                Else
                                    If Me.cmdGrabar.Text = "&Grabar" Then
                                        If VerificarValidezComprobante() = False Then
                                            Exit Sub
                                        End If
                                    End If
                                    If CDbl(TextBox13.Text) = 1 Then
                                        Dim resp As Integer = 0
                                        Dim difvencimiento As Long
                                        autorizavenci = 0
                                        If minimafecha <> "" Then
                                            difvencimiento = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))
                                            If difvencimiento > VencimientoFactura Then
                                                'Si el cliente tiene facturas pendientes de pago mayores a la cantidad de días definidos como Vencimiento en parámetros comerciales, necesita autorización
                                                autorizavenci = sentFuncion.Validar_Tabla("AUTORIZAVENCIMIENTO", "AUTORIZACION", "IP", Principal.IpMaquina, CStr(Principal.EmpCodigo & " AND CODSUCURSAL = " & Principal.SucCodigo & " AND CODCLIENTE = " & TextBox2.Tag & " AND TOTALFACTURA = " & TxtMoneda12.TxtMonedaBase & " "))
                                                If autorizavenci = 0 Then
                                                    sentautorizacion.Solicitud(Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo, TextBox2.Tag, Principal.UsuCodigo, TxtMoneda12.TxtMonedaBase, True, False, False)
                                                    resp = 1
                                                End If
                                            End If
                                        End If
                                        If ControlLimite = 1 Then 'Controlar Limite de Credito
                                            Dim monto As Decimal = 0
                                            Dim cotiz As Decimal = TxtMoneda1.Text
                                            Dim ImporteCopmroD As Decimal = TxtMoneda12.Text
                                            monto = totalsaldo + totalcheques + (ImporteCopmroD * cotiz)
                                            If monto > LimiteCredito Then
                                                'el cliente supera el Limite de Credito definido, necesita autorización
                                                autorizalimi = sentFuncion.Validar_Tabla("AUTORIZALIMITE", "AUTORIZACION", "IP", Principal.IpMaquina, CStr(Principal.EmpCodigo & " AND CODSUCURSAL = " & Principal.SucCodigo & " AND CODCLIENTE = " & TextBox2.Tag & " AND TOTALFACTURA = " & TxtMoneda12.TxtMonedaBase & " "))
                                                If autorizalimi = 0 Then
                                                    sentautorizacion.Solicitud(Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo, TextBox2.Tag, Principal.UsuCodigo, TxtMoneda12.TxtMonedaBase, False, True, False)
                                                    If resp = 1 Then resp = 3 Else resp = 2
                                                End If
                                            End If
                                        End If
                                        Dim Msg As String
                                        Select Case resp
                                            Case 1
                                                Msg = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"
                                                MessageBox.Show(Msg)
                                                Exit Sub
                                            Case 2
                                                Msg = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                                                MessageBox.Show(Msg)
                                                Exit Sub
                                            Case 3
                                                Msg = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"
                                                MessageBox.Show(Msg)
                                                Exit Sub
                                        End Select
                                    End If
                                    TextBox22.Text = ""
                                    If CDbl(TextBox13.Text) = 1 Then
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
                                    If CDbl(TextBox13.Text) = 0 Then
                                        If totalcobrado < CDec(TxtMoneda12.Text) Then
                                            Mensaje("El importe total cobrado debe coincidir con el importe total del Comprobante")
                                            Exit Sub
                                        End If
                                    End If
                                    UsuarioVenta = Principal.UsuCodigo
                                    If Me.Tag = 2 Then
                                    End If
                                    If Me.cmdGrabar.Text = "&Grabar" Then
                                        If sentFuncion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMVENTATIMBRADO", TextBox4.Text, Principal.EmpCodigo) = TextBox4.Text Then
                                            Mensaje("Comprobante ya Existe")
                                            Exit Sub
                                        End If
                                    End If
                                    If TxtMoneda27.Text.Length > 0 Then
                                        descuentaPrecioNeto()
                                    End If
                                    CalculaPromedioComision()
                                    If Me.cmdGrabar.Text = "&Grabar" Then
                                        Call Principal.ParametrosContables()
                                        TextBox1.Text = sentVentas.insertarFE(TextBox6.Tag, UsuarioVenta, Principal.EmpCodigo, txtNumSucursal.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text.Replace("-", ""), TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, Principal.IpMaquina, tipoprecio, TextBox18.Text, Principal.IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, SucursalIP, PuntoExpedicionIP, Principal.NumCaja, vuelto, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, Principal.CodCobrador, StockNegativo, NroTimbrado, Principal.IVA_VENTAS, Principal.IRE_VENTAS, Principal.IRP_RSP_VENTAS, Principal.NOIMPUTA_VENTAS, Serie, Principal.FechaValidez, txtSucursalCob.Tag)
                                        If CDbl(TextBox1.Text) = 0 Then
                                            Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                                            Exit Sub
                                        End If
                                        numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo)
                                        EnviarComprobanteElectronico(TextBox1.Text)
                                        If numero <> TextBox4.Text Then
                                            Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                                        Else
                                            Mensaje("Registro grabado correctamente")
                                        End If
                                    End If
                                    If Me.cmdGrabar.Text = "&GrabarMod." Then
                                        If sentVentas.Modificar(TextBox1.Text, TextBox6.Tag, UsuarioVenta, Principal.EmpCodigo, txtNumSucursal.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text.Replace("-", ""), TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, Principal.IpMaquina, tipoprecio, TextBox18.Text, Principal.IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, TextBox17.Text, 0) Then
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
                                    If Not sentdetpc.ModificarDescuento(Principal.EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, Principal.UsuCodigo) Then
                                        Mensaje("Ha ocurrido un error al tratar de modificar")
                                    End If
                                    If autorizavenci = 1 Or autorizalimi = 1 Then
                                        If Not sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, txtNumSucursal.Tag, Principal.UsuCodigo) Then
                                            Mensaje("Ha ocurrido un error al tratar de modificar")
                                        End If
                                    End If
                                    Nuevo()
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub ConfirmarVendedor()
        Dim f As New frmMensajeSiNo
        sino = ""
        f.TextBox19.Focus()
        f.Text = "ADVERTENCIA "
        f.Label35.Text = "ESTA VENTA DEBE SER GRABADA CON VENDEDOR Nº -- 1 -- "
        f.Label1.Text = "--- CONFIRME ESTE CAMBIO ---"
        f.ShowDialog()
        sino = f.TextBox19.Text.Trim.ToUpper
        f.Dispose()
    End Sub

    Private Sub PrimerVencimiento()
        'calcular la frecuencia de vencimientos 
        'numero minimo de dias en que el cliente debe pagar la venta
        frecuencia = 0
        cantidadcuotas = 0
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = diasVencimiento / 30
            If Int(cantidadcuotas) = cantidadcuotas Then 'si es 3 ó 12 por ejemplo
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                'si es 1,5 ó 3,5 por ejemplo
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If
        End If
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub

    Private Sub Cancelar()
        Dim f As New frmMensaje
        f.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        f.cmdNo.Select()
        f.ShowDialog()
        If f.DialogResult = DialogResult.Yes Then
            If Not sentdetpc.ModificarDescuento(Principal.EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, Principal.UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
            If autorizavenci = 1 Or autorizalimi = 1 Then
                If Not sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, txtNumSucursal.Tag, Principal.UsuCodigo) Then
                    Mensaje("Ha ocurrido un error al tratar de modificar")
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
            VerificarDatos()
            Me.cmdNuevo.Focus()
        End If
        TextBox3.Focus()
        f.Dispose()
    End Sub

    Private Sub Eliminar()
        If Not Principal.UsuNivel = 1 Then
            MsgBox("No posee privilegios necesarios en el Sistema para borrar esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
            Exit Sub
        End If
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
        ElseIf sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
        ElseIf sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas")
        ElseIf sentFuncion.Validar_Tabla("CODVENTA", "DOCUMENTOSENTREGADOS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo) > 0 Then
            Mensaje("Esta venta no se puede eliminar porque fue ingresada en la Planilla de Cobranza/Repartidor")
        ElseIf sentFuncion.Validar_Tabla("CODVENTA", "DEVOLUCION", "CODVENTA", TextBox1.Text, Principal.EmpCodigo) > 0 Then
            Mensaje("Esta venta no se puede eliminar porque tiene una Devolución")
        Else
            Dim Estado As Long = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo)
            Dim f As New frmMensaje
            f.lblMensaje.Text = "Desea eliminar el Comprobante"
            f.ShowDialog()
            If f.DialogResult = DialogResult.Yes Then
                If sentVentas.eliminar(Val(TextBox1.Text), txtNumSucursal.Tag, detVentas, detCobranza, Principal.UsuCodigo, Principal.EmpCodigo, TextBox4.Text, TextBox3.Tag, TextBox6.Tag, TextBox2.Tag, TxtMoneda12.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Estado, TextBox5.Text) Then
                    Mensaje("Registro eliminado correctamente")
                    limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    limpiarDetalle()
                Else
                    Mensaje("El registro no se ha eliminado")
                End If
            End If
            f.Dispose()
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
            If Principal.SucCodigoPertenece = "NULL" Then
                dsRecorrer = sentVentas.DsRecorrerCodigoElectronico(Principal.EmpCodigo, tipoprecio, "N")
            Else
                txtNumSucursal.ReadOnly = True
                dsRecorrer = sentVentas.DsRecorrerCodigoElectronico(Principal.EmpCodigo, tipoprecio, "N")
            End If
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

#End Region

End Class
End Namespace
