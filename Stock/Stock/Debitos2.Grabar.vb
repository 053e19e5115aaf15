Imports Funcion.Funcion
Imports BD.Datos
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Windows.Forms

Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form


#Region "FUNCIONES"

    Private Sub Grabar()
        Dim Timbrado, Referencia As String
        'ver si carga mora y lo envio a cobrar, si ya hay productos cargados debe limpiar lo cargado y despues realzar el cobro de mora
        If detVentas.Rows.Count > 0 Then
            If Not dgdetallemora Is Nothing Then
                If dgdetallemora.Rows.Count > 0 Then
                    Dim mensaje3 As New DialogResult
                    mensaje3 = MessageBox.Show(Me, "Si graba esta venta no se guardara el cobro de mora por que tiene productos asociados, " & vbNewLine & "Decide grabar de todas formas?", "Grabar Venta", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                    If mensaje3 = Windows.Forms.DialogResult.Yes Then
                        formateargrid()
                        btncargarmora_Click(Nothing, Nothing)
                        Cargar_DetVentasCopia()
                        Mensaje("Detalle de Mora eliminado, Ahora puede grabar.")
                        cmdGrabar.Focus()
                        Exit Sub
                    Else
                        Mensaje("Cancelado...")
                        Exit Sub
                    End If
                End If
            End If
        End If

        'VALIDACION DE RANGO DE COMPROBANTES DE PUNTOS DE EXPEDICION LEGALES
        If cmdGrabar.Text = "&Grabar" Then
            If Not ValidarNumComprobanteFechaRango() Then
                Return 'no grabar si el comprobante esta fuera de rango
            End If
        End If

        If Not detVentas Is Nothing Then
            If detVentas.Rows.Count > 0 Then
                Cargar_DetVentasCopia()
            End If
        End If

        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
            Exit Sub
        ElseIf ((CDbl(TxtMoneda51.Text)) = 0) Then
            Mensaje("El importe no puede ser 0")
            TxtMoneda32.Focus()
            Exit Sub
        End If

        Dim Valor As String = Principal.funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ,103)", "DETPC", "CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND CODSUCURSAL = " & Principal.SucCodigo & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)

        If TextBox31.Tag Is Nothing Then
            TextBox31.Tag = "NULL"
        End If
#Region "vencimiento de factura"
        If CDbl(TextBox13.Text) = 1 Then
            Dim ControlVencimiento As Integer = 0
            autorizavenci = 0
            Dim mens As String
            If Not minimafecha = "" Then
                Dim difdias As Long = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))
                If difdias > VencimientoFactura Then
                    'tenemos que ver si ya tiene autorizacion para este cliente en esta sucursal para esta venta
                    autorizavenci = sentFuncion.Validar_Tabla("AUTORIZAVENCIMIENTO", "AUTORIZACION", "IP", Principal.IpMaquina, _
                                                              Principal.EmpCodigo & " AND CODSUCURSAL = " & Principal.SucCodigo & " AND CODCLIENTE = " & TextBox2.Tag & " AND TOTALFACTURA = " & TxtMoneda12.TxtMonedaBase & " ")
                    'EL PRIMER MENSAJE AUTORIZA VENCIMIENTO
                    If autorizavenci = 0 Then
                        'pedir autorizacion
                        sentautorizacion.Solicitud(Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo, TextBox2.Tag, _
                                                                   Principal.UsuCodigo, TxtMoneda12.TxtMonedaBase, True, False, False)
                        ControlVencimiento = 1 '1 para el venicmiento
                    End If
                End If
            End If

            If ControlLimite = 1 Then
                Dim SaldoMasTotalFactura As Decimal = 0
                Dim total1, total2 As Decimal
                total1 = TxtMoneda1.Text
                total2 = TxtMoneda12.Text
                SaldoMasTotalFactura = totalsaldo + totalcheques + (total2 * total1)
                If SaldoMasTotalFactura > LimiteCredito Then
                    'tenemos que ver si ya tiene autorizacion para este cliente en esta sucursal para esta venta
                    autorizalimi = sentFuncion.Validar_Tabla("AUTORIZALIMITE", "AUTORIZACION", "IP", Principal.IpMaquina, _
                                                             Principal.EmpCodigo & " AND CODSUCURSAL = " & Principal.SucCodigo & " AND CODCLIENTE = " & TextBox2.Tag & " AND TOTALFACTURA = " & TxtMoneda12.TxtMonedaBase & " ")
                    'EL SEGUNDO MENSAJE AUTORIZA LIMITE
                    If autorizalimi = 0 Then
                        sentautorizacion.Solicitud(Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo, TextBox2.Tag, _
                                                                   Principal.UsuCodigo, TxtMoneda12.TxtMonedaBase, False, True, False)
                        If ControlVencimiento = 1 Then
                            'si ya paso por el mensaje 1 de vencimiento pero no por el 2 de limite de credito 
                            ControlVencimiento = 3 'control para ambas validaciones
                        Else
                            ControlVencimiento = 2
                        End If
                    End If
                End If
            End If
            Select Case ControlVencimiento
                Case 1
                    mens = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"
                    Dim errores As New DialogResult
                    errores = MessageBox.Show(mens)
                    Exit Sub
                Case 2
                    mens = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                    Dim errores As New DialogResult
                    errores = MessageBox.Show(mens)
                    Exit Sub
                Case 3
                    mens = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"
                    Dim errores As New DialogResult
                    errores = MessageBox.Show(mens)
                    Exit Sub
            End Select

        End If
#End Region

        TextBox22.Text = ""
        If CDbl(Me.TextBox13.Text) = 1 Then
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
                MakeTotalesCobranza2()
                Dim stotcobra As Decimal = TxtMoneda14.Text
                Dim sTotalComprobante As Decimal = TxtMoneda12.Text
                If (stotcobra <> sTotalComprobante) Then
                    Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                    CargarFormaPago = 3
                    RadioButton2.Focus()
                    Exit Sub
                End If
            End If
        Else
            MakeDataStyleCobranza()
            Me.myDataSet2 = New DataSet("detCobranza")
            Me.DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
        End If

        If CDbl(Me.TextBox13.Text) = 0 Then
            Dim sTotalAPagar As Decimal = Me.totalcobrado
            Dim stotcobra As Decimal = TxtMoneda51.Text
        End If

        Me.UsuarioVenta = Principal.UsuCodigo

        If Me.Tag = 2 Then
        End If

        If cmdGrabar.Text = "&Grabar" Then
            Dim numventatimbrado As String = sentFuncion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODSUCURSAL = " & Val(Me.txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & Val(Me.TextBox3.Tag) & " AND NUMVENTATIMBRADO", TextBox4.Text, Principal.EmpCodigo)
            If numventatimbrado = TextBox4.Text Then
                Mensaje("Comprobante ya Existe")
                Exit Sub
            End If
        End If

        If TxtMoneda27.Text.Length > 0 Then
            descuentaPrecioNeto()
        End If
        '*******************CALCULO PORMEDIO COMISION ECOBRADOR*************
        CalculaPromedioComision()
        '*************************************************************

        '<<<<<<<<<<<<INSERTAR>>>>>>>>>>>
        If cmdGrabar.Text = "&Grabar" Then

            '<<<<<<<<<<<<CONTROLA QUE MNTE DE 13 POSICION>>>>>>>>>>>
            Dim cantidadNroVentas As String = CStr(Me.TextBox4.Text.Length)
            If cantidadNroVentas <> 15 Then
                Mensaje("El numero de la Venta debe tener 13 números!")
                Exit Sub
            End If

            '<<<<<<<<<<<<CONTROLAR EL NUMERO DE COMPROBANTE>>>>>>>>>>>
            Timbrado = TextBox4.Text.Substring(0, 3) & TextBox4.Text.Substring(4, 3) & TextBox4.Text.Substring(8, 7)

            'credito o contado 
            Dim contado_factura, mostrar_vendedor_factura As String
            If RadioButton7.Checked = True Then
                contado_factura = "1"
            Else
                contado_factura = "2"
            End If

            If RadioButton2.Checked = True Then
                mostrar_vendedor_factura = "1"
            Else
                mostrar_vendedor_factura = "0"
            End If

            '<<<<<<<<<<<<IMPUESTOS>>>>>>>>>>>
            Principal.ParametrosContables()

            Dim myDataTableMora As New DataTable
            If Not dgdetallemora Is Nothing Then
                If dgdetallemora.Rows.Count > 0 Then
                    myDataTableMora = CargarDataTableDesdeDataGridView(dgdetallemora)
                Else : myDataTableMora = Nothing
                End If
            Else : myDataTableMora = Nothing
            End If

            Me.TextBox1.Text = sentVentas.insertar_DebitoPR(1, Me.UsuarioVenta, Principal.EmpCodigo, txtNumSucursal.Tag, TextBox2.Tag, _
                                   TextBox3.Tag, Timbrado, Me.Fecha1.FechaCadena, 1, _
                                   1, Me.TxtMoneda7.Tag, Me.TxtMoneda8.Tag, Me.TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, _
                                   Me.Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, _
                                   Principal.IpMaquina, Me.tipoprecio, TextBox18.Text, Principal.IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, _
                                   TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, Principal.PuntoExpedicion2, 1, 0, dtFormaCobro, dtCheque, _
                                   dtTarjeta, dtNotaCredito, TextBox31.Tag, StockNegativo, TxtMoneda51.TxtMonedaBase, TxtMoneda52.TxtMonedaBase, dtMaq, TextBox34.Text, GroupBox10.Tag, GroupBox14.Tag, contado_factura, _
                                   TextBox35.Text, TextBox36.Text, TextBox37.Text, TextBox38.Text, TextBox39.Text, mostrar_vendedor_factura, Fecha2.FechaCadena, TextBox44.Tag, TextBox45.Text, Principal.IVA_VENTAS, Principal.IRE_VENTAS, Principal.IRP_RSP_VENTAS, Principal.NOIMPUTA_VENTAS, Val(lblPedido.Tag), Nothing, Nothing, "0", TxtWhatsapp.Text, txtRuc.Text, myDataTableMora)
            '<<<<<<<<<<<<FINAL>>>>>>>>>>>
            If CDbl(TextBox1.Text) = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            Else
                numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo)
                If (numero <> TextBox4.Text) Then
                    Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                Else
                    Mensaje("Registro grabado correctamente")
                End If
                MsgBox("Registro grabado correctamente", MsgBoxStyle.Information, "Debitos")
            End If
        End If
        '*******************************************************************************************

        '<<<<<<<<<<<<EDITAR>>>>>>>>>>>
        If cmdGrabar.Text = "&GrabarMod." Then
            Dim contado_factura, mostrar_vendedor_factura As String
            If RadioButton7.Checked = True Then
                contado_factura = "1"
            Else
                contado_factura = "2"
            End If

            If RadioButton2.Checked = True Then
                mostrar_vendedor_factura = "1"
            Else
                mostrar_vendedor_factura = "0"
            End If
        End If

        GroupBox2.Enabled = True
        GroupBox7.Enabled = True
        If Not sentdetpc.ModificarDescuento(Principal.EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, Principal.UsuCodigo) Then
            Mensaje("Ha ocurrido un error al tratar de modificar")
        Else
        End If
        If autorizavenci = 1 Or autorizalimi = 1 Then
            If Not sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, txtNumSucursal.Tag, Principal.UsuCodigo) Then Mensaje("Ha ocurrido un error al tratar de modificar")
        End If

        ImprimirComprobante()
        Modificar_Debitos(True)
        _Load()
        Nuevo()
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

        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(Fecha1.FechaCadena).AddDays(Convert.ToDouble(frecuencia))
    End Sub

    Private Sub Cancelar()
        'aqui tenemos que limpiar la autorizacion en el caso de que este activada la opcion
        Dim f As New frmMensaje
        f.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        f.cmdSi.Select()
        f.ShowDialog()

        If f.DialogResult = Windows.Forms.DialogResult.Yes Then
            If Not sentdetpc.ModificarDescuento(Principal.EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, Principal.UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            Else
            End If
            If autorizavenci = 1 Or autorizalimi = 1 Then
                If Not sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, txtNumSucursal.Tag, Principal.UsuCodigo) Then Mensaje("Ha ocurrido un error al tratar de modificar")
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
        TextBox3.Focus()
        f.Dispose()
    End Sub

    Public Sub resetearmora()
        btncargarmora.Text = "Cobrar Mora"
        panelmora.Visible = False
        dgdetallemora.DataSource = Nothing
        txtcodigomora.Text = ""
        txtcodigomora.Tag = 0
        txtdescripcionmora.Text = ""
        txtdescripcionmora.Tag = 0
        TxtMoneda205.Text = "0.0"
        TxtMoneda205.ResetText()
        TxtMoneda206.Text = "0.0"
        TxtMoneda206.ResetText()
        TxtMoneda207.Text = "0.0"
        TxtMoneda207.ResetText()
        cobrarmora = False
    End Sub

    Public Sub mostrarmora()
        btncargarmora.Text = "Ocultar"
        panelmora.Visible = True
        txtcodigomora.Focus()
    End Sub

    Public Sub ocultarmora()
        btncargarmora.Text = "Cobrar Mora"
        panelmora.Visible = False
        If Not dgdetallemora Is Nothing Then
            If dgdetallemora.Rows.Count > 0 Then
                cobrarmora = True
            Else : cobrarmora = False
            End If
        Else : cobrarmora = False
        End If
    End Sub

    Public Sub agregareventosfocus(ByVal componentes As List(Of Control))
        Dim yellow As System.Drawing.Color = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Dim powderBlue As System.Drawing.Color = System.Drawing.Color.White
        Try
            For Each c As Control In componentes
                AddHandler c.LostFocus, Sub(ByVal sender As System.Object, ByVal e1 As System.EventArgs)
                                            c.BackColor = powderBlue
                                        End Sub
                AddHandler c.GotFocus, Sub(ByVal sender As System.Object, ByVal e1 As System.EventArgs)
                                           c.BackColor = yellow
                                       End Sub
            Next
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    Private Sub Eliminar()
        If (Principal.UsuNivel = 1) Then
            '<<***************obligado controlar que no tenga comprobantes fiscales***********>>
            If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
            ElseIf sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
            ElseIf sentFuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TextBox1.Text)) > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas")
            '<<**************************************************************>>
            ElseIf sentFuncion.Validar_Tabla("CODVENTA", "DOCUMENTOSENTREGADOS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo) > 0 Then
                Mensaje("Esta venta no se puede eliminar porque fue ingresada en la Planilla de Cobranza/Repartidor")
            ElseIf sentFuncion.Validar_Tabla("CODVENTA", "DEVOLUCION", "CODVENTA", TextBox1.Text, Principal.EmpCodigo) > 0 Then
                Mensaje("Esta venta no se puede eliminar porque tiene una Devolución")
            Else
                Dim cod2 As Long = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo)
                Dim f As New frmMensaje
                f.lblMensaje.Text = "Desea eliminar el Comprobante"
                f.ShowDialog()
                If f.DialogResult = Windows.Forms.DialogResult.Yes Then
                    If sentVentas.eliminar(Val(TextBox1.Text), Me.txtNumSucursal.Tag, detVentas, detCobranza, Principal.UsuCodigo, _
                                        Principal.EmpCodigo, Me.TextBox4.Text, Me.TextBox3.Tag, Me.TextBox6.Tag, _
                                        Me.TextBox2.Tag, TxtMoneda12.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, cod2, TextBox5.Text) Then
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
        Else
            MsgBox("No posee privilegios necesarios en el Sistema para borrar esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
            Exit Sub
        End If
        cmdNuevo.Focus()
    End Sub

    Public Overloads Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds_Debitos(dsRecorrer)
    End Sub

    Public Overloads Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds_Debitos(dsRecorrer)
    End Sub

    Public Overloads Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds_Debitos(dsRecorrer)
    End Sub

    Public Overloads Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position = BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds_Debitos(dsRecorrer)
    End Sub

    Public Sub VerificarDatos()
        If CargarDatos Then
            dsRecorrer.Clear()
            If Principal.SucCodigoPertenece = "NULL" Then
                dsRecorrer = sentVentas.DsRecorrerCodigo(Principal.EmpCodigo, tipoprecio, "N")
            Else
                dsRecorrer = sentVentas.DsRecorrerCodigoSursalPertenece(Principal.EmpCodigo, Principal.SucCodigoPertenece, tipoprecio, "N")
                txtNumSucursal.ReadOnly = True
            End If
            AsignarDataBinds_Debitos(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

#End Region

End Class
End Namespace
