Imports System.Runtime.InteropServices
Imports Printing = System.Drawing.Printing
Imports System.Security.Cryptography.X509Certificates
Imports LaMarvin.Windows.Forms
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports FacturacionElectronica


Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    Private Sub Grabar()
        Dim ds As String
        Dim rs As String
        Dim ts As String

        If detVentas.Rows.Count > 0 Then

            If dgdetallemora IsNot Nothing Then
                If dgdetallemora.Rows.Count > 0 Then

                    Dim dr As DialogResult
                    Dim mensa As String
                    mensa = "Si graba esta venta no se guardara el cobro de mora por que tiene productos asociados, " & vbNewLine & "Decide grabar de todas formas?"
                    dr = MessageBox.Show(Me, mensa, "Grabar Venta", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    If dr = Windows.Forms.DialogResult.Yes Then
                        'elimina el detalle de mora
                        formateargrid()
                        btncargarmora_Click(Nothing, Nothing)
                        Cargar_DetVentasCopia()
                        Mensaje("Detalle de Mora eliminado, Ahora puede grabar.")
                        cmdGrabar.Focus()
                    Else
                        Mensaje("Cancelado...")
                    End If
                    Exit Sub
                End If
            End If

        End If

        If cmdGrabar.Text = "&Grabar" Then
            If ValidarNumComprobanteFechaRango() = False Then
                Exit Sub
            End If
        End If
        'validar el ingreso de un cliente
        If txtCliente.Tag = 0 Then
            Mensaje("Ingrese un Cliente")
            txtCliente.Focus()
        Else

            'no permitir el ingreso de ventas cuyo precio sean cero
            If CDbl(TxtMoneda51.Text) = 0 Then
                Mensaje("El importe no puede ser 0")
                TxtMoneda32.Focus()
                Exit Sub
            End If

            'mientras no tengamos Tipo de Comprobante, lo dejamos con el valor Null en la BD
            If IsDBNull(txtTipoComprobante1.Tag) = True Then
                txtTipoComprobante1.Tag = 0
            End If
            If txtTipoComprobante1.Tag = Nothing Then
                txtTipoComprobante1.Tag = "NULL"
            End If
            'aca para verificar la fecha de vencimiento en el caso de las Ventas Credito
            'a fin de saber si esta o no dentro de rango
            If RadioButton2.Checked Then
                If Fecha2.FechaCadena = "" Then
                    Mensaje("Ingrese Fecha de Vencimiento.")
                    Fecha2.Focus()
                    Exit Sub
                End If

                If CDate(Fecha2.FechaCadena) < CDate(Fecha1.FechaCadena) Then
                    Mensaje("La fecha de vencimiento ingresada no es válida.")
                    Exit Sub
                End If
            End If


            'ANTES DE GRABAR, VERIFICAR SI SUPERA EL LIMITE DE CREDITO O SI TIENE FACTURAS VENCIDAS PENDIENTES DE PAGO
            'solo si es Credito!
            If CDbl(TextBox13.Text) = 1 Then
                Dim resutltado As Integer = 0
                Dim mensajeroAutoriza As String
                autorizavenci = 0
                If minimafecha <> "" Then 'si se encontró alguna cuota pendiente
                    Dim DiferenciaDias As Long
                    DiferenciaDias = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))
                    If DiferenciaDias > VencimientoFactura Then

                        autorizavenci = sentFuncion.Validar_Tabla("AUTORIZAVENCIMIENTO", "AUTORIZACION", "IP", Principal.IpMaquina, Principal.EmpCodigo & " AND CODSUCURSAL = " & Principal.SucCodigo & " AND CODCLIENTE = " & txtCliente.Tag & " AND TOTALFACTURA = " & TxtMoneda12.TxtMonedaBase & " ")

                        If autorizavenci = 0 Then
                            sentautorizacion.Solicitud(Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo,
                             txtCliente.Tag, Principal.UsuCodigo, TxtMoneda12.TxtMonedaBase, True, False, False)
                            resutltado = 1
                        End If
                    End If
                End If

                'saber si tiene saldo de credito suficiente para facturar
                If ControlLimite = 1 Then ' el control existe??
                    Dim saldonew As Decimal = 0
                    Dim VentaNeto As Decimal
                    Dim VCreditoDisponible As Decimal = CDec(TxtMoneda1.Text)
                    VentaNeto = CDec(TxtMoneda12.Text)

                    saldonew = totalsaldo + totalcheques + (VentaNeto * VCreditoDisponible)

                    If saldonew > LimiteCredito Then

                        autorizalimi = sentFuncion.Validar_Tabla("AUTORIZALIMITE", "AUTORIZACION", "IP", Principal.IpMaquina, Principal.EmpCodigo & " AND CODSUCURSAL = " & Principal.SucCodigo & " AND CODCLIENTE = " & txtCliente.Tag & " AND TOTALFACTURA = " & TxtMoneda12.TxtMonedaBase & " ")

                        If autorizalimi = 0 Then
                            sentautorizacion.Solicitud(Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo, CLng(txtCliente.Tag), Principal.UsuCodigo,
                                                                       TxtMoneda12.TxtMonedaBase, False, True, False)

                            If resutltado = 1 Then
                                resutltado = 3
                            Else
                                resutltado = 2
                            End If
                        End If

                    End If
                End If

                Select Case resutltado
                    Case 1
                        mensajeroAutoriza = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"
                        MessageBox.Show(mensajeroAutoriza)
                        Exit Sub
                    Case 2
                        mensajeroAutoriza = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                        MessageBox.Show(mensajeroAutoriza)
                        Exit Sub
                    Case 3
                        mensajeroAutoriza = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"
                        MessageBox.Show(mensajeroAutoriza)
                        Exit Sub
                End Select

            End If
            TextBox22.Text = ""
            If CDbl(TextBox13.Text) = 1 Then

                If detCobranza.Rows.Count = 0 Then
                    Call cuotas()
                    Call PrimerVencimiento()
                    If cuentacuota > 0 Then
                        Call MakeTotalesCobranza()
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

                    MakeTotalesCobranza2()
                    Dim totalcobrar As Decimal = CDec(TxtMoneda14.Text)
                    Dim totalfac As Decimal = CDec(TxtMoneda12.Text)

                    If totalcobrar <> totalfac Then
                        Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                        CargarFormaPago = 3
                        RadioButton2.Focus()
                        Exit Sub
                    End If
                End If

            Else
                'nos aseguraramos de vaciar el detalle de cuotas por si no se ha hecho de forma manual
                MakeDataStyleCobranza()
                myDataSet2 = New DataSet("detCobranza")
                DgCuotas.DataSource = myDataSet2.tables("detCobranza")
            End If


            If CDbl(TextBox13.Text) = 0 Then
                Dim totalcobrar As Decimal = totalcobrado
                Dim neto As Decimal = CDec(TxtMoneda51.Text)
            End If

            UsuarioVenta = Principal.UsuCodigo
            'observar lo que se va a guardar!
            If Me.Tag = 2 Then
            End If

            If cmdGrabar.Text = "&Grabar" Then

                Dim a As String = sentFuncion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & Val(txtTipoComprobante.Tag) _
                                                               & " AND NUMVENTATIMBRADO", TextBox4.Text, Principal.EmpCodigo)
                If a = TextBox4.Text Then
                    Mensaje("Comprobante ya Existe")
                    Exit Sub
                End If

            End If

            If TxtMoneda27.Text.Length > 0 Then

                descuentaPrecioNeto()
            End If

            'calcula el promedio de la comision y actualiza en la tabla detalle de facturas
            CalculaPromedioComision()

            If cmdGrabar.Text = "&Grabar" Then

                ds = TextBox4.Text.Length

                If ds <> 15 Then
                    Mensaje("El numero de la Venta debe tener 13 números!")
                    Exit Sub
                End If

                ds = TextBox4.Text.Substring(0, 3) + TextBox4.Text.Substring(4, 3) + TextBox4.Text.Substring(8, 7)

                If RadioButton7.Checked = True Then
                    rs = "1"
                Else
                    rs = "2"
                End If


                If RadioButton2.Checked = True Then
                    ts = "1"
                Else
                    ts = "0"
                End If
                Call Principal.ParametrosContables()
                If CDbl(TextBox13.Text) = 0 And dtFormaCobro.Rows.Count = 0 Then
                    Mensaje("Favor, cargue la forma de cobro...")
                    Call Button2_Click(Nothing, Nothing)
                    Exit Sub
                End If

                Dim dtMora As DataTable = Nothing
                If dgdetallemora IsNot Nothing Then
                    dtMora = CargarDataTableDesdeDataGridView(dgdetallemora)
                End If

                TextBox1.Text = sentVentas.insertar_Debito_Electronico(1, UsuarioVenta, Principal.EmpCodigo, CInt(txtNumSucursal.Tag), txtCliente.Tag, CInt(txtTipoComprobante.Tag), ds, CDate(Fecha1.FechaCadena), 1, 1,
                                         TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, Estado, TextBox11.Text, detVentas,
                                         detCobranza, TextBox13.Text, Principal.IpMaquina, tipoprecio, TextBox18.Text, Principal.IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, _
                                         TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, Principal.PuntoExpedicion2, 1, 0, dtFormaCobro, dtCheque, dtTarjeta, _
                                         dtNotaCredito, txtTipoComprobante1.Tag, StockNegativo, TxtMoneda51.TxtMonedaBase, TxtMoneda52.Text, dtMaq, txtTipoComprobante4.Text, GroupBox10.Tag, GroupBox14.Tag, rs,
                                         txtTipoComprobante5.Text, txtTipoComprobante6.Text, txtTipoComprobante7.Text, txtTipoComprobante8.Text, txtTipoComprobante9.Text, ts, Fecha2.FechaCadena, txtSucursalCob.Tag, txtTimbrado.Text,
                                         Principal.IVA_VENTAS, Principal.IRE_VENTAS, Principal.IRP_RSP_VENTAS, Principal.NOIMPUTA_VENTAS, TextBox2.Text, Val(lblPedido.Tag), 0, 0, "0", TxtWhatsapp.Text, _
                                         Serie, InicioValidezTimbrado, SucursalCobIP, SucursalCobSucursal, txtRuc.Text, dtMora)

                If CDbl(TextBox1.Text) <> 0 Then

                    numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo)

                    EnviarComprobanteElectronico(TextBox1.Text, txtSucursalCob.Text)

                    If numero <> TextBox4.Text Then
                        Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                    Else
                        Mensaje("Registro grabado correctamente")
                    End If

                    MsgBox("Registro grabado correctamente", MsgBoxStyle.Information, "Debitos")


                Else
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If

            End If


            If cmdGrabar.Text = "&GrabarMod." Then
                If RadioButton7.Checked = True Then
                    rs = "1"
                Else
                    rs = "2"
                End If


                If RadioButton2.Checked = True Then
                    ts = "1"
                Else
                    ts = "0"
                End If

            End If

            GroupBox2.Enabled = True
            GroupBox7.Enabled = True

            If sentdetpc.ModificarDescuento(Principal.EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, Principal.UsuCodigo) = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If

            If autorizavenci = 1 Or autorizalimi = 1 Then
                If sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, txtNumSucursal.Tag, Principal.UsuCodigo) = False Then
                    Mensaje("Ha ocurrido un error al tratar de modificar")

                End If
            End If

            Modificar_Debitos(True)
            _Load()

            Nuevo()
        End If


    End Sub

    Private Function EnviarComprobanteElectronico(ByVal CodVenta As Long, ByVal CodSucursal As Short) As Boolean


        If sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", txtTipoComprobante.Tag, Principal.EmpCodigo) = "1" Then
            Dim vde As IDocumentoElectronico = New FacturacionElectronica.VentaDE(Principal.EmpCodigo)

            'Imprimir la venta con el formato electrónico

            Dim dtImpresion As DataSet
            Dim Impresora As String

            txtTipoComprobante_Validated(Nothing, Nothing)
            txtSucursalCob_Validated(Nothing, Nothing)

            Dim rpt As Reportes.ImpFacturaElectronica2 = New Reportes.ImpFacturaElectronica2


            dtImpresion = GetImpresion(CodVenta, Principal.nomImpresora)
            Impresora = Principal.nomImpresora


            rpt.SetDataSource(dtImpresion)
            AddHandler vde.ProcesarDE.DocumentoElectronicoRecibido, AddressOf eventoRecibi
            If FacturacionElectronica.Configuracion.config.Asincrono = 1 Then
                Dim dt As DataTable = FnFE.FuncionFE.makeDataTable("CODVENTA")
                dt.Rows.Add(CodVenta)

                Dim serieComprobante As String = TextBox4.Text.Substring(0, 3)
                vde.ProcesarDocumentoElectronicoAsincrono(dt, serieComprobante, txtTipoComprobante.Tag, FacturacionElectronica.Ws.TipoProcesado.PDF, True)
            Else
                vde.ProcesarDocumentoElectronicoSincrono(CodVenta, True)
            End If
            rpt.Dispose()
        End If

    End Function

    Private Sub ConfirmarVendedor()
        Dim frm As frmMensajeSiNo
        frm = New frmMensajeSiNo
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "
        frm.Label35.Text = "ESTA VENTA DEBE SER GRABADA CON VENDEDOR Nº -- 1 -- "
        frm.Label1.Text = "--- CONFIRME ESTE CAMBIO ---"
        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()
    End Sub

    Private Sub PrimerVencimiento()

        frecuencia = 0
        cantidadcuotas = 0
        If diasVencimiento <= 30 Then
            frecuencia = CDec(diasVencimiento)
            cantidadcuotas = 0
        Else
            cantidadcuotas = CDec(diasVencimiento / 30)
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = CDec(diasVencimiento)
                cantidadcuotas = 0
            End If
        End If
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(Fecha1.FechaCadena).AddDays(frecuencia)

    End Sub

    Private Sub Cancelar()
        Dim frm As frmMensaje
        'Cancelar la carga de un comprobante
        frm = New frmMensaje
        frm.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        frm.cmdSi.Select()
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then

            If sentdetpc.ModificarDescuento(Principal.EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, Principal.UsuCodigo) = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")

            End If

            If autorizavenci = 1 Or autorizalimi = 1 Then
                If sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, txtNumSucursal.Tag, Principal.UsuCodigo) = False Then
                    Mensaje("Ha ocurrido un error al tratar de modificar")

                End If
            End If

            detVentas.Clear()
            limpiar()
            limpiarDetalle()
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            HabilitarBotones()
            CargarDatos = True
            cmdNuevo.Focus()
        End If

        txtTipoComprobante.Focus()
        frm.Dispose()

    End Sub

    Private Sub Eliminar()

        If Principal.UsuNivel = 1 Then
            'NO SE PUEDE ELIMINAR UNA VENTA QUE TENGA RELACION CON COBROS
            If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) _
                                  & " ") > 0 Then

                Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")

            ElseIf sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) _
                                  & " ") > 0 Then

                Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")

            ElseIf sentFuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TextBox1.Text)) > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas")

            ElseIf sentFuncion.Validar_Tabla("CODVENTA", "DOCUMENTOSENTREGADOS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo) > 0 Then
                Mensaje("Esta venta no se puede eliminar porque fue ingresada en la Planilla de Cobranza/Repartidor")

            ElseIf sentFuncion.Validar_Tabla("CODVENTA", "DEVOLUCION", "CODVENTA", TextBox1.Text, Principal.EmpCodigo) > 0 Then
                Mensaje("Esta venta no se puede eliminar porque tiene una Devolución")

            Else

                Dim estadoVenta As Long = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo)

                Dim frm As frmMensaje
                frm = New frmMensaje
                frm.lblMensaje.Text = "Desea eliminar el Comprobante"
                frm.ShowDialog()
                If frm.DialogResult = DialogResult.Yes Then
                    If sentVentas.eliminar(Val(TextBox1.Text), txtNumSucursal.Tag, detVentas, detCobranza, Principal.UsuCodigo,
                                           Principal.EmpCodigo, TextBox4.Text, txtTipoComprobante.Tag,
                                           TextBox6.Tag, txtCliente.Tag, TxtMoneda12.TxtMonedaBase,
                                           TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, estadoVenta, TextBox5.Text) Then

                        Mensaje("Registro eliminado correctamente")
                        Call limpiar()
                        CargarDatos = True
                        VerificarDatos()
                        Call limpiarDetalle()
                    Else
                        Mensaje("El registro no se ha eliminado")
                    End If
                End If
                frm.Dispose()

            End If
        Else
            MsgBox("No posee privilegios necesarios en el Sistema para borrar esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
            Exit Sub
        End If

        cmdNuevo.Focus()
    End Sub
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds_Debitos(dsRecorrer)
    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds_Debitos(dsRecorrer)
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds_Debitos(dsRecorrer)
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds_Debitos(dsRecorrer)
    End Sub

    Public Sub VerificarDatos()
        If CargarDatos Then
            dsRecorrer.Clear()
            If Principal.SucCodigoPertenece = "NULL" Then
                dsRecorrer = sentVentas.DsRecorrerCodigoElectronico(Principal.EmpCodigo, tipoprecio, "N")
            Else
                dsRecorrer = sentVentas.DsRecorrerCodigoSursalPertenece(Principal.EmpCodigo, Principal.SucCodigoPertenece, tipoprecio, "N")
                txtNumSucursal.ReadOnly = True
            End If

            AsignarDataBinds_Debitos(dsRecorrer)
            CargarDatos = False
        End If
    End Sub
End Class
End Namespace
