Imports BD.Funcion
Imports System.Data.OleDb
Imports BD
Imports System.Math
Imports System.Threading

Namespace Stock
Partial Public Class VentasPDVnuevo
    Inherits System.Windows.Forms.Form


#Region "GRABAR"


    Private Sub Grabar()


        Dim Iva, Ire, Irp, NoImputaVenta As Integer

        Iva = funcion.ExecuteScalar("SELECT ISNULL(IVA_VENTAS,0)  FROM CONPARAMETRO WHERE CODEMPRESA =  '" & EmpCodigo & "' ")
        Ire = funcion.ExecuteScalar("SELECT ISNULL(IRE_VENTAS,0) FROM CONPARAMETRO WHERE CODEMPRESA =   '" & EmpCodigo & "' ")
        Irp = funcion.ExecuteScalar("SELECT ISNULL(IRP_RSP_VENTAS,0) FROM CONPARAMETRO WHERE CODEMPRESA =   '" & EmpCodigo & "' ")
        NoImputaVenta = funcion.ExecuteScalar("SELECT ISNULL(NOIMPUTA_VENTAS,0) FROM CONPARAMETRO WHERE CODEMPRESA =    '" & EmpCodigo & "' ")

        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda")
            TextBox6.Focus()
            Exit Sub
        End If

        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
            Exit Sub
        End If

        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
            Exit Sub
        End If
        If Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
            Exit Sub
        End If
        '02-02//
        If detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " + TextBox4.Text + " no contiene lineas de Detalle ")
            Exit Sub

        Else

            '29/09/2011 Para que la provision no me tome el ultimo valor de la factura
            TextBox23.Text = "1"

            TextBox23_Validated(Nothing, Nothing)
        End If

        If TextBox20.Tag = 0 Then
            Mensaje("Ingrese una Ruta")
            TextBox20.Focus()
            Exit Sub
        End If

        '01/02/2011 Aquì es donde muestro el mensaje de que la cantidad de lineas llegò al lìmite

        If (detVentas.Rows.Count > cantidadLineas And EstadoDetalle = 0 And Me.Tag = 1 And Not TextBox3.Tag = 22) Or _
            (detVentas.Rows.Count > cantidadLineas And EstadoDetalle = 0 And Me.Tag = 2 And Not TextBox3.Tag = 22) Then

            MsgBox("Ha llegado al lìmite de lineas: " & vbNewLine & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")

            Exit Sub
        End If


        '11/04/2017
        If (TextBox13.Text = 1) Then

            Dim autorizaVencimientoFactura As Integer = 0
            Dim CURRENTVENCIMIENTOFACTURA As Long
            autorizavenci = 0

            If minimafecha <> "" Then
                CURRENTVENCIMIENTOFACTURA = DateDiff(DateInterval.Day, CType(minimafecha, Date), CType(TextBox5.Text, Date))
                If CURRENTVENCIMIENTOFACTURA > VencimientoFactura Then
                    autorizaVencimientoFactura = 1 'TIENE FACTURA PENDIENTE DE PAGO CON VENCIMIENTO > 30
                End If
            End If

            If (ControlLimite = 1) Then
                Dim saldototal As New Decimal
                Dim cotiza As Decimal
                Dim prod_cot As Decimal
                cotiza = CType(TxtMoneda1.Text, Decimal)
                prod_cot = CType(TxtMoneda12.Text, Decimal)
                saldototal = (totalsaldo + totalcheques) + (prod_cot * cotiza)
                If saldototal > LimiteCredito Then
                    If autorizaVencimientoFactura = 1 Then 'TIENE FACTURA PENDIENTE DE PAGO CON VENCIMIENTO > 30 o  SUPERA LIMITE DE CREDITO
                        autorizaVencimientoFactura = 3
                    Else
                        autorizaVencimientoFactura = 2 'SUPERA EL LIMITE DE CREDITO
                    End If
                End If
            End If


            Select Case autorizaVencimientoFactura
                Case 1
                    Dim msg As String = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"
                    MessageBox.Show(msg)
                    Exit Sub
                Case 2
                    Dim msg As String = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                    MessageBox.Show(msg)
                    Exit Sub
                Case 3
                    Dim msg As String = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"
                    MessageBox.Show(msg)
                    Exit Sub
            End Select
        End If

        TextBox22.Text = ""

        If (TextBox13.Text = 1) Then '25/01/2011

            If detCobranza.Rows.Count = 0 Then
                cuotas()


                Exit Sub 'al elegir la opcion de credito -se ha hecho clic en el boton aceptar del dg cargar cuotas
            Else

                MakeTotalesCobranza2()

                Dim dMONEDA14 As Decimal = TxtMoneda14.Text
                Dim dMONEDA12 As Decimal = TxtMoneda12.Text

                If dMONEDA14 <> dMONEDA12 Then
                    Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                    '09-07-2016
                    CargarFormaPago = 3
                    RadioButton2.Focus()
                    Exit Sub  'al elegir la opcion de credito  pero el importe ingresado con el total del comprobante no es igual
                End If
            End If
        Else
            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detCobranza")
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        End If


        If TextBox13.Text = 0 Then

            Dim importecobrado As Decimal = totalcobrado
            Dim importecomprobante As Decimal = CType(TxtMoneda12.Text, Decimal)


            If importecobrado = 0 Then
                Button2.PerformClick()
                Exit Sub
            End If

            If importecobrado - CDec(vuelto) <> importecomprobante Then
                MsgBox("El importe total cobrado debe coincidir con el importe total del Comprobante", MsgBoxStyle.Information)
                Button2.PerformClick()
                Exit Sub
            End If
        End If

        UsuarioVenta = UsuCodigo

        If Me.cmdGrabar.Text = "&Grabar" Then

            If sentFuncion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMVENTATIMBRADO", TextBox4.Text, EmpCodigo) = TextBox4.Text Then
                Mensaje("Comprobante ya Existe")
                Exit Sub
            End If
        End If

        '20/12/2011
        If TxtMoneda27.Text.Length > 0 Then descuentaPrecioNeto()
        CalculaPromedioComision()


        Dim ModE As Integer

        If RadioButton1.Checked Then
            ModE = 1
        Else
            ModE = 2
        End If

        If Me.cmdGrabar.Text = "&Grabar" Then

            TextBox1.Text = sentVentas.insertar(TextBox6.Tag, UsuarioVenta, EmpCodigo, txtNumSucursal.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, _
                                                TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, Estado, _
                                                TextBox11.Text, detVentas, detCobranza, TextBox13.Text, IpMaquina, tipoprecio, TextBox18.Text, IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, _
                                                TextBox29.Tag, TextBox20.Tag, ModE, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, NroTimbrado, NumCaja, _
                                                Me.vuelto, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, CodCobrador, StockNegativo, _NroTimbrado, Iva, Ire, Irp, NoImputaVenta, IpMaquinaSuc, _
                                                CodApertura, Val(lblPedido.Tag), 0, 0, "0")

            If TextBox1.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            Else
                numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)

                If numero <> TextBox4.Text Then
                    Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                Else
                    Mensaje("Registro grabado correctamente")
                End If


            End If

        End If

        If Me.cmdGrabar.Text = "&GrabarMod." Then

            If sentVentas.Modificar(TextBox1.Text, TextBox6.Tag, UsuarioVenta, EmpCodigo, txtNumSucursal.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, _
                                       TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, Estado, _
                                       TextBox11.Text, detVentas, detCobranza, TextBox13.Text, IpMaquina, tipoprecio, TextBox18.Text, IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, _
                                       TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, 0) Then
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

        If sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, UsuCodigo) = False Then
            Mensaje("Ha ocurrido un error al tratar de modificar")
        End If
        If autorizavenci = 1 Or autorizalimi = 1 Then
            If sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo) = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If
        Dim noImprime As Long = 0

        If TextBox3.Tag = RANGOCOMPROBANTE Then
            ImprimirComprobante()

        Else
            If TextBox3.Tag = RANGOTICKET Then
                noImprime = RANGOTICKET
                Imprimir_Ticket(noImprime)

            Else
                If TextBox3.Tag = 16 Then
                    noImprime = 16
                    Imprimir_Ticket(noImprime)
                End If
            End If
        End If
        Nuevo()


    End Sub

#End Region

#Region "IMPRIMIR_TICKET"
    Private Sub Imprimir_Ticket(ByVal codticket As Long)
        Dim frmM As New frmMensaje
        frmM.lblMensaje.Text = ("¿Desea imprimir este Comprobante?")
        Thread.Sleep(500)
        frmM.ShowDialog()

        If frmM.DialogResult = Windows.Forms.DialogResult.Yes Then

            Do While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina2, EmpCodigo)
                    Dim pd As New System.Drawing.Printing.PrintDocument
                    pd.PrinterSettings.PrinterName = nomImpresora
                    If Not pd.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    pd.Dispose()
                Else
                    Exit Do
                End If
            Loop
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
            Else
                Dim contado As Long
                If RadioButton2.Checked Then
                    contado = 1
                    Dim numCitacion As String
                    numCitacion = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                    puerto = puertoTicket
                    FechaValidez = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(20),VALIDEZ,103),'')", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    timbradopc = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                    If codticket = 16 Then
                        informe.ImprimirBoletaVentaLegal(nomImpresora, Principal.RANGOTICKET, Val(TextBox1.Text), SucCodigo, canDecimales, EmpCodigo, UsuCodigo, IpMaquina)
                    Else
                        informe.ImprimirBoletaVenta(nomImpresora, Val(TextBox1.Text), SucCodigo, numCitacion, canDecimales, EmpCodigo, Label39.Text, vuelto, puerto, NroTimbrado, timbradopc, FechaValidez, UsuCodigo, contado, "")
                    End If

                Else
                    contado = 0
                    Dim numCitacion As String
                    numCitacion = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                    puerto = puertoTicket
                    FechaValidez = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(20),VALIDEZ,103),'')", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    timbradopc = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                    If codticket = 16 Then
                        informe.ImprimirBoletaVentaLegal(nomImpresora, Principal.RANGOTICKET, Val(TextBox1.Text), SucCodigo, canDecimales, EmpCodigo, UsuCodigo, IpMaquina)
                    Else
                        informe.ImprimirBoletaVenta(nomImpresora, Val(TextBox1.Text), SucCodigo, numCitacion, canDecimales, EmpCodigo, Label39.Text, vuelto, puerto, NroTimbrado, timbradopc, FechaValidez, UsuCodigo, contado, "")
                    End If
                End If
            End If
        End If
        frmM.Dispose()

    End Sub

#End Region


#Region "CONFIRMAR VENDEDOR NUMERO 1"

    Private Sub ConfirmarVendedor()
        Dim frmM As New frmMensajeSiNo

        sino = ""

        frmM.TextBox19.Focus()
        frmM.Text = "ADVERTENCIA "
        frmM.Label35.Text = "ESTA VENTA DEBE SER GRABADA CON VENDEDOR Nº -- 1 -- "
        frmM.Label1.Text = "--- CONFIRME ESTE CAMBIO ---"
        frmM.ShowDialog()
        sino = frmM.TextBox19.Text.Trim.ToUpper
        frmM.Dispose()


    End Sub

#End Region

#Region "Obtiene el valor del primer vencimiento"
    Private Sub PrimerVencimiento()
        Dim cantida As Double
        frecuencia = 0
        cantidadcuotas = 0
        cantida = diasVencimiento
        If cantida <= 30 Then ' Para una cuota
            frecuencia = cantida
            cantidadcuotas = 0
        Else
            cantidadcuotas = cantida / 30
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = cantida
                cantidadcuotas = 0
            End If
        End If
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub
#End Region

#Region "CANCELAR"

    Private Sub Cancelar()

        Dim frmM As New frmMensaje

        frmM.lblMensaje.Text = ("¿Realmente desea Cancelar la carga de este Comprobante?")
        frmM.cmdNo.Select()
        frmM.ShowDialog()


        If frmM.DialogResult = Windows.Forms.DialogResult.Yes Then

            If sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, UsuCodigo) = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
            If autorizavenci = 1 Or autorizalimi = 1 Then
                If sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo) = False Then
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
            Me.cmdNuevo.Focus()


        End If

        If SucCodigoPertenece = "NULL" Then
            txtNumSucursal.Focus()
        Else
            TextBox3.Focus()
        End If


        frmM.Dispose()

    End Sub

#End Region


End Class
End Namespace
