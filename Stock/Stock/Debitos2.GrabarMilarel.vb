Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    Private Sub GrabarMilarel()
        If Me.cmdGrabar.Text = "&Grabar" Then If (Not ValidarNumComprobanteFechaRango()) Then Return
        Cargar_DetVentasCopia()
        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
            Return
        End If
        If TxtMoneda51.Text = 0 Then
            Mensaje("El importe no puede ser 0")
            TxtMoneda32.Focus()
            Return
        End If

        Dim f As String
        f = Principal.funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ,103)", "DETPC", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODSUCURSAL = " & SucCodigo & " AND IP", IpMaquina, EmpCodigo)
        If CDate(Fecha1.FechaCadena) > CDate(f) Then
        End If
        If TextBox31.Tag = Nothing Then TextBox31.Tag = "NULL"

        Dim sw As Integer = 0
        If TextBox13.Text = 1 Then
            sw = 0
            autorizavenci = 0
            Dim textoMensaje As String
            If minimafecha <> "" Then
                If DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text)) > VencimientoFactura Then
                    autorizavenci = sentFuncion.Validar_Tabla("AUTORIZAVENCIMIENTO", "AUTORIZACION", "IP", IpMaquina, EmpCodigo & " AND CODSUCURSAL = " & SucCodigo & " AND CODCLIENTE = " & TextBox2.Tag & " AND TOTALFACTURA = " & TxtMoneda12.TxtMonedaBase & " ")
                    If autorizavenci = 0 Then
                        TextBox1.Text = sentautorizacion.Solicitud(IpMaquina, EmpCodigo, SucCodigo, CType(TextBox2.Tag, Long), UsuCodigo, TxtMoneda12.TxtMonedaBase, True, False, False)
                        sw = 1
                    End If
                End If
            End If
            If ControlLimite = 1 Then
                Dim totalventa As Decimal = 0
                Dim precio, cantidad As Decimal
                precio = CType(TxtMoneda1.Text, Decimal)
                cantidad = CType(TxtMoneda12.Text, Decimal)
                totalventa = totalsaldo + totalcheques + (cantidad * precio)
                If totalventa > LimiteCredito Then
                    autorizalimi = sentFuncion.Validar_Tabla("AUTORIZALIMITE", "AUTORIZACION", "IP", IpMaquina, EmpCodigo & " AND CODSUCURSAL = " & SucCodigo & " AND CODCLIENTE = " & TextBox2.Tag & " AND TOTALFACTURA = " & TxtMoneda12.TxtMonedaBase & " ")
                    If autorizalimi = 0 Then
                        TextBox1.Text = sentautorizacion.Solicitud(IpMaquina, EmpCodigo, SucCodigo, CType(TextBox2.Tag, Long), UsuCodigo, TxtMoneda12.TxtMonedaBase, False, True, False)
                        If sw = 1 Then
                            sw = 3
                        Else
                            sw = 2
                        End If
                    End If
                End If
            End If
            Select Case sw
                Case 1
                    textoMensaje = "El cliente tiene facturas pendientes de pago mayores a " & CType(VencimientoFactura, String) & " días, necesita autorización para facturar!!!"
                    MessageBox.Show(textoMensaje)
                    Return
                Case 2
                    textoMensaje = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                    MessageBox.Show(textoMensaje)
                    Return
                Case 3
                    textoMensaje = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & CType(VencimientoFactura, String) & " días... Usted necesita autorización para facturar!!"
                    MessageBox.Show(textoMensaje)
                    Return
            End Select
        End If
        TextBox22.Text = ""
        If TextBox13.Text = 1 Then
            If detCobranza.Rows.Count = 0 Then
                cuotas()
                PrimerVencimiento()
                If cuentacuota > 0 Then
                    MakeTotalesCobranza()
                    If cuentacuota = 1 Then
                        NumericUpDown1.Value = 0
                    Else
                        NumericUpDown1.Value = cuentacuota
                    End If
                    btAceptar.Focus()
                Else
                    NumericUpDown1.Focus()
                    NumericUpDown1.Select(0, 3)
                End If
                Panel1.Visible = True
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
        UsuarioVenta = UsuCodigo
        If Me.cmdGrabar.Text = "&Grabar" Then
            f = sentFuncion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMVENTATIMBRADO", TextBox4.Text, EmpCodigo)
            If f = TextBox4.Text Then
                Mensaje("Comprobante ya Existe")
                Return
            End If
        End If

        If TxtMoneda27.Text.Length > 0 Then
            descuentaPrecioNeto()
        End If
        CalculaPromedioComision()
        If Me.cmdGrabar.Text = "&Grabar" Then
            Dim numventatimbrado As String
            numventatimbrado = CType(TextBox4.Text.Length, String)
            If numventatimbrado <> 15 Then
                Mensaje("El numero de la Venta debe tener 13 números!")
                Return
            End If
            numventatimbrado = TextBox4.Text.Substring(0, 3) & TextBox4.Text.Substring(4, 3) & TextBox4.Text.Substring(8, 7)
            Dim RetencionKUDE As String
            If RadioButton7.Checked Then
                RetencionKUDE = "1"
            Else
                RetencionKUDE = "2"
            End If
            Dim FacturaPendienteKude As String
            If RadioButton2.Checked Then
                FacturaPendienteKude = "1"
            Else
                FacturaPendienteKude = "0"
            End If
            ParametrosContables()
            TextBox1.Text = sentVentas.insertar_Debito(1, UsuarioVenta, Principal.EmpCodigo, txtNumSucursal.Tag, CType(TextBox2.Tag, Long), TextBox3.Tag,
                                                       numventatimbrado,
                                                       CType(Fecha1.FechaCadena, Date), 1, 1, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, Principal.IpMaquina, tipoprecio, TextBox18.Text, Principal.IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, Principal.PuntoExpedicion2, 1, "0", dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, TextBox31.Tag, StockNegativo, TxtMoneda51.TxtMonedaBase, TxtMoneda52.Text, dtMaq, TextBox34.Text, GroupBox10.Tag, GroupBox14.Tag, RetencionKUDE, TextBox35.Text, TextBox36.Text, TextBox37.Text, TextBox38.Text, TextBox39.Text, FacturaPendienteKude, Fecha2.FechaCadena, TextBox44.Tag, TextBox45.Text, Principal.IVA_VENTAS, Principal.IRE_VENTAS, Principal.IRP_RSP_VENTAS, Principal.NOIMPUTA_VENTAS, Val(lblPedido.Tag), 0, 0, "0", TxtWhatsapp.Text, txtRuc.Text)
            If TextBox1.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If
            numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
            If numero <> TextBox4.Text Then
                Me.Mensaje("Registro grabado con Numero de Comprobante: " + numero)
            Else
                Me.Mensaje("Registro grabado correctamente")
            End If
            MsgBox("Registro grabado correctamente", MsgBoxStyle.Information, "Debitos")
        End If
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True
        If Not sentdetpc.ModificarDescuento(Principal.EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, UsuCodigo) Then
            Mensaje("Ha ocurrido un error al tratar de modificar")
        End If
        If autorizavenci = 1 Or autorizalimi = 1 Then
            If Not sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If
        Modificar_Debitos(True)
        _Load()
        Nuevo()
    End Sub
End Class
End Namespace
