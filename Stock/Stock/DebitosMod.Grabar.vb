Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports Proyecto_VB.Funcion
Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    Private Sub Grabar()
        If (TextBox2.Tag = 0) Then
            Mensaje("Ingrese un Cliente") : TextBox2.Focus() : Exit Sub
        End If

        Dim FechaVence As String = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ,103)", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND IP", IpMaquina, EmpCodigo)
        If (CDate(Fecha1.FechaCadena) > CDate(FechaVence)) Then
        End If
        Dim numtimbrado As String
        Try
            If TextBox31.Tag = Nothing Then
                TextBox31.Tag = "NULL"
            End If
        Catch ex As Exception

        End Try

        If CDbl(TextBox13.Text) = 1 Then
            Dim tipocontrol As Integer = 0
            autorizavenci = 0
            If minimafecha <> "" Then
                Dim difdias As Long = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))


                If difdias > VencimientoFactura Then
                    autorizavenci = sentFuncion.Validar_Tabla("AUTORIZAVENCIMIENTO", "AUTORIZACION", "IP", IpMaquina, EmpCodigo & " AND CODSUCURSAL = " & SucCodigo & " AND CODCLIENTE = " & TextBox2.Tag & " AND TOTALFACTURA = " & TxtMoneda12.TxtMonedaBase & " ")

                    If autorizavenci = 0 Then
                        sentautorizacion.Solicitud(IpMaquina, EmpCodigo, SucCodigo, TextBox2.Tag, UsuCodigo, TxtMoneda12.TxtMonedaBase, True, False, False)
                        tipocontrol = 1
                    End If
                End If
            End If

            If ControlLimite = 1 Then
                Dim saldo As Decimal = 0
                Dim cotizacion As Decimal = TxtMoneda1.Text
                Dim montoventa As Decimal = TxtMoneda12.Text
                saldo = totalsaldo + totalcheques + (montoventa * cotizacion)
                If saldo > LimiteCredito Then
                    autorizalimi = sentFuncion.Validar_Tabla("AUTORIZALIMITE", "AUTORIZACION", "IP", IpMaquina, EmpCodigo & " AND CODSUCURSAL = " & SucCodigo & " AND CODCLIENTE = " & TextBox2.Tag & " AND TOTALFACTURA = " & TxtMoneda12.TxtMonedaBase & " ")

                    If autorizalimi = 0 Then
                        sentautorizacion.Solicitud(IpMaquina, EmpCodigo, SucCodigo, TextBox2.Tag, UsuCodigo, TxtMoneda12.TxtMonedaBase, False, True, False)
                        If tipocontrol = 1 Then
                            tipocontrol = 3
                        Else
                            tipocontrol = 2
                        End If
                    End If

                End If
            End If

            Select Case tipocontrol
                Case 1
                    Dim me0 As String = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"
                    MessageBox.Show(me0)
                    Exit Sub
                Case 2
                    Dim me1 As String = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                    MessageBox.Show(me1)
                    Exit Sub
                Case 3
                    Dim me2 As String = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"
                    MessageBox.Show(me2)
                    Exit Sub
            End Select
        End If

        TextBox22.Text = ""
        If CDbl(TextBox13.Text) = 1 Then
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
                Exit Sub
            Else

            End If
        Else
            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detCobranza")
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        End If

        If CDbl(TextBox13.Text) = 0 Then
            Dim totalCobradoActual As Decimal = totalcobrado
            Dim montoCredito As Decimal = TxtMoneda51.Text
        End If


        UsuarioVenta = UsuCodigo

        If Me.Tag = 2 Then
            'modificar
        End If

        If Me.cmdGrabar.Text = "&Grabar" Then

            If sentFuncion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMVENTATIMBRADO", TextBox4.Text, EmpCodigo) = TextBox4.Text Then
                Mensaje("Comprobante ya Existe")
                Exit Sub
            End If
        End If

        If TxtMoneda27.Text.Length > 0 Then
            descuentaPrecioNeto()
        End If


        If Not Me.Tag = 2 Then
            If 1 = funcion.Validar_Tabla_Sin_Empresa("ELECTRONICO", "TIPOCOMPROBANTE T JOIN VENTAS V ON V.CODCOMPROBANTE = T.CODCOMPROBANTE", "V.CODVENTA", TextBox1.Text) Then
                MsgBox("Este comprobante es electrónico por lo que no se puede modificar debido a que ya fue informado a la SET...", vbInformation)
                Exit Sub
            End If
        End If

        'calcula promedio de la comision
        CalculaPromedioComision()

        If Me.cmdGrabar.Text = "&Grabar" Then
            Dim NumVen As String
            Dim facturaContado As String
            Dim facturaElectronica As String

            NumVen = TextBox4.Text.Length
            If (NumVen = 15) Then
                numtimbrado = TextBox4.Text.Substring(0, 3) & TextBox4.Text.Substring(4, 3) & TextBox4.Text.Substring(8, 7)
            Else
                Mensaje("El numero de la Venta debe tener 13 números!") : Exit Sub
            End If

            If RadioButton7.Checked = True Then facturaElectronica = "1" Else facturaElectronica = "2"

            If RadioButton2.Checked = True Then facturaContado = "1" Else facturaContado = "0"

            TextBox1.Text = sentVentas.insertar_Debito(1, UsuarioVenta, EmpCodigo,
                                                       CInt(txtNumSucursal.Tag), TextBox2.Tag, CInt(TextBox3.Tag),
                                                       numtimbrado, Fecha1.FechaCadena, "1", "1", TxtMoneda7.Tag, TxtMoneda8.Tag,
                                                       TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0,
                                                       TextBox7.Tag, Estado, TextBox11.Text, detVentas, detCobranza,
                                                       TextBox13.Text, IpMaquina, tipoprecio, TextBox18.Text, IpMaquina2, codcompro,
                                                       TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision,
                                                       numSucursalPertenece, PuntoExpedicion2, 1, 0, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, TextBox31.Tag, StockNegativo, TxtMoneda51.TxtMonedaBase, TxtMoneda52.Text, dtMaq, TextBox34.Text, GroupBox10.Tag, GroupBox14.Tag, facturaElectronica, TextBox35.Text, TextBox36.Text, TextBox37.Text, TextBox38.Text, TextBox39.Text, facturaContado, Fecha2.FechaCadena, TextBox44.Tag, TextBox45.Text, IVA_VENTAS, IRE_VENTAS, IRP_RSP_VENTAS, NOIMPUTA_VENTAS, Val(lblPedido.Tag), 0, 0, "0", "", "")

            If CDbl(TextBox1.Text) = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo") : Exit Sub
            End If

            numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
            If numero <> TextBox4.Text Then
                Mensaje("Registro grabado con Numero de Comprobante: " & numero)
            Else
                Mensaje("Registro grabado correctamente")
            End If
            MsgBox("Registro grabado correctamente", MsgBoxStyle.Information, "Debitos")
        End If

        If Me.cmdGrabar.Text = "&GrabarMod." Then
            Dim facturaContado As String
            Dim facturaElectronica As String
            If RadioButton7.Checked = True Then facturaElectronica = "1" Else facturaElectronica = "2"

            If RadioButton2.Checked = True Then facturaContado = "1" Else facturaContado = "0"

            If TextBox31.Text = "" Then
                Mensaje("Ingrese zona")
                TextBox31.Focus()
            End If

            If Me.Tag = 2 Then
                If TextBox31.Text.Trim = "" Then
                    Mensaje("Ingrese zona")
                    TextBox31.Focus()
                    Exit Sub
                End If
                If sentVentas.Modificar_Debitos_Hasta_23112022(TextBox1.Text, Val(TextBox6.Tag), UsuarioVenta, EmpCodigo,
                                               Val(txtNumSucursal.Tag), Val(TextBox2.Tag), Val(TextBox3.Tag),
                                               Val(TextBox4.Text), Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, Val(TxtMoneda11.Tag),
                                               TxtMoneda10.TxtMonedaBase, 0, Val(TextBox7.Tag), Estado, Val(TextBox11.Text), detVentas, detCobranza,
                                               TextBox13.Text, IpMaquina, tipoprecio, TextBox18.Text, IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision,
                                               numSucursalPertenece, TxtMoneda51.Text, facturaContado, facturaElectronica, TextBox36.Text, TextBox37.Text, TextBox38.Text, TextBox39.Text, Fecha2.FechaCadena, TextBox31.Tag, TextBox35.Text, 1, 0, TextBox31.Tag, TxtWhatsapp.Text) Then

                    Mensaje("Registro grabado correctamente")
                Else
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If
            ElseIf Me.Tag = 23 Then
                TextBox31_Validated(Nothing, Nothing)
                If TextBox31.Text = "" Then
                    Exit Sub
                End If
                'Verificar si la modalidad es CREDITO Y METODO DE PAGO NO tiene nada cargado
                If dtFormaCobro.Rows.Count = 0 And facturaContado = 0 And sentFuncion.EjecutarConsultaRapida2_0("SELECT COUNT(1) FROM CAJAFACTURASCOBRADAS C WHERE C.CODVENTA = " & Val(TextBox1.Text)) = 0 Then
                    Mensaje("Ingrese metodo de pago")
                    Exit Sub
                End If
                If sentVentas.Modificar_Debitos_Modalidad(TextBox1.Text, Val(TextBox6.Tag), UsuarioVenta, EmpCodigo,
                                               Val(txtNumSucursal.Tag), Val(TextBox2.Tag), Val(TextBox3.Tag),
                                               Val(TextBox4.Text), Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, Val(TxtMoneda11.Tag),
                                               TxtMoneda10.TxtMonedaBase, 0, Val(TextBox7.Tag), Estado, Val(TextBox11.Text), detVentas, detCobranza,
                                               TextBox13.Text, IpMaquina, tipoprecio, TextBox18.Text, IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision,
                                               numSucursalPertenece, TxtMoneda51.Text, facturaContado, facturaElectronica, TextBox36.Text, TextBox37.Text, TextBox38.Text, TextBox39.Text, Fecha2.FechaCadena, TextBox31.Tag, TextBox35.Text, 1, 0, TextBox31.Tag, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito) Then

                    Mensaje("Registro grabado correctamente")
                Else
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If
            ElseIf Me.Tag = 3 Then
                Dim CODCOB As String = sentFuncion.ConsultarDatoRapido("SELECT CODINGRESO FROM CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text))
                'SOLO MODIFICAR FECHA Y CRUGE DE CHEQUES
                If sentVentas.Modificar_Debitos_Fecha(TextBox1.Text, UsuarioVenta, EmpCodigo,
                                               CInt(txtNumSucursal.Tag), CLng(TextBox2.Tag), CInt(TextBox3.Tag),
                                               TextBox4.Text, Fecha1.FechaCadena, facturaContado, CODCOB, dtCheque) Then

                    Mensaje("Registro grabado correctamente")
                Else
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If
            End If

        End If


        GroupBox2.Enabled = True
        GroupBox7.Enabled = True

        Dim chau As Boolean
        chau = sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, UsuCodigo)
        If Not chau Then
            Mensaje("Ha ocurrido un error al tratar de modificar")
        End If

        If autorizavenci = 1 Or autorizalimi = 1 Then
            Dim limpiar As Boolean

            limpiar = sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo)

            If Not limpiar Then Mensaje("Ha ocurrido un error al tratar de modificar")
        End If

        Modificar_Debitos(True)
        Ventas_Load(Nothing, Nothing)
    End Sub

    Private Sub ConfirmarVendedor()
        Dim VentanaMensaje As New frmMensajeSiNo
        sino = ""
        VentanaMensaje.TextBox19.Focus()
        VentanaMensaje.Text = "ADVERTENCIA "
        VentanaMensaje.Label35.Text = "ESTA VENTA DEBE SER GRABADA CON VENDEDOR Nº -- 1 -- "
        VentanaMensaje.Label1.Text = "--- CONFIRME ESTE CAMBIO ---"
        VentanaMensaje.ShowDialog()
        sino = VentanaMensaje.TextBox19.Text.Trim().ToUpper
        VentanaMensaje.Dispose()
    End Sub

    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = diasVencimiento / 30
            If VB.Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = VB.Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If

        End If
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(Fecha1.FechaCadena).AddDays(frecuencia)
    End Sub

    Private Sub Cancelar()
        Dim VentanaMensaje As New frmMensaje
        VentanaMensaje.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        VentanaMensaje.cmdSi.Select()
        VentanaMensaje.ShowDialog()
        If VentanaMensaje.DialogResult = DialogResult.Yes Then
            Dim chau As Boolean
            chau = sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, UsuCodigo)
            If Not chau Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
            If autorizavenci = 1 Or autorizalimi = 1 Then
                Dim limpio As Boolean

                limpio = sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo)

                If Not limpio Then Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
            detVentas.Clear()
            limpiar()
            limpiarDetalle()

            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            HabilitarBotones()

            CargarDatos = True
            Me.cmdNuevo.Focus()
        End If
        TextBox3.Focus()
        VentanaMensaje.Dispose()
    End Sub
End Class
End Namespace
