' Saves a manually entered pharmacy sale from this form, and provides the helpers for confirming
' the seller, working out the first due date and cancelling. Grabar checks the header fields
' first, then branches on TextBox13 (0 is a cash sale, 1 is a credit sale) to check payment rows,
' installments or the credit limit. For form Tag 2 it runs an access dialog, and for new records
' it rejects a duplicate number. It then inserts or updates through sentVentas, depending on the
' cmdGrabar caption, unlocks the voucher, prints by voucher type and resets the form with Nuevo.
' The routines share form-level state such as sino, vuelto, autorizavenci, autorizalimi,
' frecuencia and cantidadcuotas.
Imports Funcion
Imports BD
Imports WinPopup
Imports sentLimiteCredito
Imports TxtMoneda
Imports SentVerificacion
Imports SentProducto
Imports Fecha
Imports SentInformes
Imports Reportes
Imports SentRangoComprobanteDetalle
Imports SentAjustes
Imports SentVentas
Imports SentDevolucion
Imports ZalroRex
Imports SentCaja
Imports SentPresupuesto
Imports SentApoyoSocial
Imports sentMantenimientoPrecio
Imports SentCategoria
Imports QuaneRio
Imports System.Data.SqlClient
Imports SentCiudad
Imports SentClientes
Imports VisualizaServicesCMD
Imports TextConta
Imports SentClientesCtaBancaria
Imports SentClientesFichas
Imports SentCobrador
Imports cmdCargar
Imports cmdNuevo
Imports cmdBorrar
Imports cmdGrabar
Imports sentEntregaMercaderia
Imports SentSucursal
Imports SentColores
Imports SentCompras
Imports SentCompraImportacion
Imports SentConcepto
Imports SentCondicionCompra
Imports SentConfiguracion
Imports SentPrecioVenta
Imports SentIva
Imports sentCostoVariable
Imports sentCotizaciones
Imports SentCuentaProductoSucursal
Imports SentDepartamento
Imports sentDescuentoClienteProducto
Imports sentDescuentoProducto
Imports SentDevolucionCompra
Imports SentDevolucionEnvase
Imports SentAuditoria
Imports SentDiagnosticoPacientes
Imports SentDiscapacidad
Namespace Stock
Partial Public Class VentasFarmaciaManuales
    Inherits System.Windows.Forms.Form

    'Clase

    Private Sub Grabar()
        ' The checks form one chain, so only the first failing field is reported and focused;
        ' nothing is saved in these branches, because saving happens only in the final Else. A Tag
        ' of 0 means the lookup for that field found no code.
        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
        ElseIf TextBox3.Tag = 0 Then
            Mensaje("Ingrese un Tipo de Comprobante")
            TextBox3.Focus()
        ElseIf TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda")
            TextBox6.Focus()
        ElseIf TextBox7.Tag = 0 Then
            Mensaje("Ingrese un Vendedor")
            TextBox7.Focus()
        ElseIf TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
        ElseIf TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
        ElseIf detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante " & "número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        ElseIf TextBox21.Tag = 0 Then
            Mensaje("Ingrese una Lista de Precio")
            TextBox21.Focus()
        ElseIf TextBox24.Tag = 0 Then
            Mensaje("Ingrese una Condicion de pago")
            TextBox24.Focus()
        ElseIf TextBox27.Text = "" Then
            Mensaje("Ingrese un Programa")
            TextBox27.Focus()
            '---- limite de lineos que soporta txtDetaIle para grabar ------
        ElseIf (detVentas.Rows.Count > cantidadLineas And EstadoDetalle = 0 And Me.Tag = 1) Or (detVentas.Rows.Count > cantidadLineas And EstadoDetalle = 0 And Me.Tag = 2) Then
            MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
            Exit Sub
        Else
            ' Cash sale: the IMPORTE of every dtFormaCobro row is summed and compared with the
            ' voucher total in TxtMoneda12. Rows of 60,000 and 50,000 give 110,000, which passes
            ' against a 100,000 invoice.
            If TextBox13.Text = 0 Then
                Dim total As Decimal = 0
                If dtFormaCobro.Rows.Count = 0 Then
                    Mensaje(" No puede grabar, aun no tiene forma de cobro ")
                    Exit Sub
                Else
                    For i = 0 To dtFormaCobro.Rows.Count - 1
                        total = total + dtFormaCobro.Rows(i).Item("IMPORTE")
                    Next
                    If total < CDec(TxtMoneda12.Text) Then
                        Mensaje(" No puede grabar, el total de forma de cobro es menor al total de la Factura... ")
                        Exit Sub
                    End If
                End If

                ' An overpayment is allowed only if change was computed. A total of 110,000
                ' against a 100,000 invoice with vuelto 0 is blocked, while vuelto 10,000 passes.
                ' An exact match passes whatever vuelto holds.
                If CDec(vuelto) = 0 And total <> CDec(TxtMoneda12.Text) Then
                    Mensaje("ATENCIÓN! debe actualizar los detalles de la forma de cobro!")
                    Button2.Focus()
                    Exit Sub
                End If

                ' A cash sale must carry no installment rows in detCobranza.
                If Not detCobranza.Rows.Count = 0 Then
                    MsgBox("Esta tratando de grabar una venta contado con cuotas generadas!", MsgBoxStyle.Critical, "ATENCIÓN!")
                    RadioButton1.Focus()
                    Exit Sub
                End If
            End If
            ' Runs before the credit branch, which reads totalsaldo and totalcheques.
            saldocliente()
            If TextBox13.Text = 1 Then
                Dim CasoNumero As Integer = 0
                autorizavenci = 0
                Dim totalacta As Decimal
                ' Exposure is totalsaldo plus totalcheques plus the invoice total converted at the
                ' TxtMoneda1 rate. For example, 3,000,000 + 500,000 + 100 × 7,000 = 4,200,000;
                ' against a limit of 4,000,000 this sets CasoNumero to 2 and the save stops.
                If ControlLimite = 1 Then
                    totalacta = 0
                    Dim total As Decimal
                    Dim valor1 As Decimal = TxtMoneda1.Text


                    total = TxtMoneda12.Text
                    totalacta = totalsaldo + totalcheques + (total * valor1)
                    If totalacta > LimiteCredito Then
                        CasoNumero = 2
                    End If

                End If
                Dim men As String
                ' Every listed case shows its message and leaves; a CasoNumero of 0 matches no
                ' case and the save continues.
                Select Case CasoNumero
                    Case 1
                        men = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"
                        MessageBox.Show(men)
                        Exit Sub

                    Case 2
                        men = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                        MessageBox.Show(men)
                        Exit Sub

                    Case 3
                        men = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"
                        MessageBox.Show(men)
                        Exit Sub

                End Select
                ' A credit sale must not carry cash payment rows in dtFormaCobro.
                If dtFormaCobro.Rows.Count <> 0 Then
                    MsgBox("Esta tratando de grabar una venta a crédito con formas de cobro!", MsgBoxStyle.Critical, "ATENCIÓN!")
                    RadioButton2.Focus()
                    Exit Sub
                End If
            End If
            ' Cleared here; PrimerVencimiento is what writes a due date into it.
            TextBox22.Text = ""
            If TextBox13.Text = 1 Then
                ' With no installments yet, cuotas() is called and Grabar exits, so the user has
                ' to save again once installments exist. On that second pass, MakeTotalesCobranza2
                ' fills TxtMoneda14, which must equal the invoice total; on a mismatch
                ' CargarFormaPago is set to 3.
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
                ' For cash, the installment grid is bound to a table looked up by name in a newly
                ' created DataSet that holds no tables, which leaves the grid with no installment
                ' data.
                MakeDataStyleCobranza()
                myDataSet2 = New DataSet("detCobranza")
                DgCuotas.DataSource = myDataSet2.tables("detCobranza")
            End If
            '*********Control de acceso*************00
            UsuarioVenta = Principal.UsuCodigo
            ' Form Tag 2 needs the AccesoAutorizado dialog to return Tag True, and then needs
            ' "Ventas" module rights for Principal.UsuCodigo, where 0 means denied. The global
            ' ModuloCodigo is set to "Ventas" as a side effect, and UsuarioVenta is read again
            ' from Principal.UsuCodigo after the dialog.
            If Me.Tag = 2 Then
                Using accaut As New AccesoAutorizado
                accaut.ShowDialog()
                If accaut.Tag = True Then
                    Principal.ModuloCodigo = "Ventas"
                    If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
                        MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                        Exit Sub
                    Else
                        UsuarioVenta = Principal.UsuCodigo
                    End If
                Else
                    MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                    Exit Sub
                End If
                End Using
            End If
            '**********Control de acceso***********
            If Me.cmdGrabar.Text = "&Grabar" Then
                'verificar cod de comprobante
                If sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  and FECHAVENTA > cast('31/03/2013 23:59:59 ' as datetime) AND  NROTIMBRADO = " & Val(Timbrado) & "   and CODCOMPROBANTE = " & Val(TextBox3.Tag) & " and NUMVENTA", TextBox4.Text, Principal.EmpCodigo) = TextBox4.Text Then
                    Mensaje("Número Comprobante ya Existe")
                    Exit Sub
                End If
            End If
            '-------La 1.5 del 14/04/2014
            If Me.Tag = 1 Then
                ' Form Tag 1 only. The total is converted with the TxtMoneda1 rate, for example 20
                ' × 7,000 = 140,000. With voucher "14" (under 200,000) or "15" (under 100,000) and
                ' a seller other than "1", the user is asked to switch the seller. So 140,000
                ' prompts for "14" but not for "15".
                Dim totalxx As Decimal
                Dim cotizacion As Decimal
                totalxx = 0
                cotizacion = TxtMoneda1.Text
                totalxx = TxtMoneda12.Text
                totalxx = totalxx * cotizacion

                If (TextBox3.Text.Trim = "14" And totalxx < 200000 And TextBox7.Text.Trim <> "1") Or (TextBox3.Text.Trim = "15" And totalxx < 100000 And TextBox7.Text.Trim <> "1") Then

                    ConfirmarVendedor()
                    ' Only an answer of "SI" switches the seller. Seller 1 is then resolved again
                    ' for its code, name and commission, and if that code is not found the save
                    ' stops.
                    If sino = "SI" Then
                        TextBox7.Text = "1"
                        Label29.Text = ""
                        TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
                        If TextBox7.Tag = 0 Then
                            Mensaje("Codigo no existe...Verifique!!!")
                            TextBox7.Focus()
                            Exit Sub
                        Else
                            Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
                        End If
                        comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
                    End If

                End If
            End If
            '----------
            '-----Para descuento Precio
            If TxtMoneda27.Text.Length > 0 Then
                ' The net price discount is applied only when TxtMoneda27 holds text.
                descuentaPrecioNeto()
            End If

            Dim codpedido As String
            Dim codpresupuesto As String
            If detallePedido.Rows.Count = 0 Then
                codpedido = "NULL"
                codpresupuesto = lblPedido.Tag
            Else
                codpedido = lblPedido.Tag
                codpresupuesto = "NULL"
            End If
            '-------La 1.5-----
            'Calculo del promedio de Comision
            CalculaPromedioComision()
            '--------- carga configuacion contable tabla contadirectiva
            Principal.ParametrosContables()
            ' CalculaPromedioComision and Principal.ParametrosContables run first because the
            ' insert reads promediocomision and the Principal IVA/IRE/IRP/NOIMPUTA values they
            ' prepare.
            If Me.cmdGrabar.Text = "&Grabar" Then
                ' The insert returns the new CODVENTA into TextBox1; a result of 0 is treated as a
                ' failed save.
                TextBox1.Text = sentVentas.insertarConCobroFarmacia(TextBox6.Tag, UsuarioVenta, Principal.EmpCodigo, txtNumSucursal.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, CDate(TextBox5.Text),
                     TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, TextBox28.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, Principal.IpMaquina, tipoprecio, TextBox18.Text, Principal.IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, Principal.NroTimbrado, Principal.NumCaja, vuelto, TextBox27.Tag, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, dtDeposito, Principal.CodCobrador, StockNegativo, codapoyo, Timbrado, Principal.IVA_VENTAS, Principal.IRE_VENTAS, Principal.IRP_RSP_VENTAS, Principal.NOIMPUTA_VENTAS, Val(lblPedido.Tag), 0, 0, "0")

                If TextBox1.Text = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If
                ' The stored NUMVENTA is read back by the new code. If it differs from what was
                ' typed, the user is told the number actually assigned. Uncovered order lines are
                ' removed only after a successful insert.
                numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo)
                If numero <> TextBox4.Text Then
                    Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                Else
                    Mensaje("Registro grabado correctamente")
                End If
                EliminarPedidoNoCubierto()
            End If
            If Me.cmdGrabar.Text = "&GrabarMod." Then
                ' The edit path is chosen by the "&GrabarMod." caption. Modificar returns a
                ' Boolean, and False stops before the unlock and print steps.
                If sentVentas.Modificar(TextBox1.Text, TextBox6.Tag, UsuarioVenta, Principal.EmpCodigo, txtNumSucursal.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, CDate(TextBox5.Text),
                     TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, TextBox28.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, Principal.IpMaquina, tipoprecio, TextBox18.Text, Principal.IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, CInt(txtNumSucursal.Text), promediocomision, numSucursalPertenece, TextBox27.Tag, 0, "") Then
                    Mensaje("Registro grabado correctamente")
                Else
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If
            End If
            ' The form's controls are re-enabled so that a new voucher can be entered.
            CheckBox1.Enabled = True
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            HabilitarBotones()
            Me.cmdNuevo.Focus()
            CargarDatos = True
            '------- desbloquea el comprobante -------
            If Not sentdetpc.ModificarDescuento(Principal.EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, Principal.UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
            '-------------
            If autorizavenci = 1 Or autorizalimi = 1 Then
                If Not sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, txtNumSucursal.Tag, Principal.UsuCodigo) Then
                    Mensaje("Ha ocurrido un error al tratar de modificar")
                End If
            End If
            ' Printing depends on the voucher type text. "FAC" prints the invoice; "TICK" and
            ' "AUI" reset banimpreso and print a ticket; any other type prints nothing before the
            ' form resets.
            If TextBox3.Text.Trim = "FAC" Then
                ImprimirComprobante()
            ElseIf TextBox3.Text.Trim = "TICK" Or TextBox3.Text.Trim = "AUI" Then
                banimpreso = 0
                Imprimir_Ticket()
            End If
            Nuevo()
        End If
    End Sub

    ''' <summary>
    ''' sino is cleared before the dialog, so closing the dialog without an answer never counts as
    ''' yes. The reply is trimmed and uppercased, so " si " matches "SI".
    ''' </summary>
    Private Sub ConfirmarVendedor()
        Dim mensajeSiNo As New frmMensajeSiNo
        sino = ""
        mensajeSiNo.TextBox19.Focus()
        mensajeSiNo.Text = "ADVERTENCIA "
        mensajeSiNo.Label35.Text = "ESTA VENTA DEBE SER GRABADA CON VENDEDOR Nº -- 1 -- "
        mensajeSiNo.Label1.Text = "--- CONFIRME ESTE CAMBIO ---"
        mensajeSiNo.ShowDialog()
        sino = mensajeSiNo.TextBox19.Text.Trim.ToUpper
        mensajeSiNo.Dispose()
    End Sub

    ''' <summary>
    ''' Up to 30 days gives one due date that many days ahead and 0 installments. Above 30, a whole
    ''' quotient of days by 30 gives monthly installments; for example, 90 days gives 3 installments
    ''' with the first due after 30 days. Otherwise a single due date at the full day count is used.
    ''' </summary>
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
        ' The first due date is the voucher date in TextBox5 plus frecuencia, written as text into
        ' TextBox22.
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub

    ''' <summary>
    ''' Asks for confirmation with No preselected. Only Yes unlocks the voucher, clears any
    ''' authorizations and empties the detail and header.
    ''' </summary>
    Private Sub Cancelar()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        msg.cmdNo.Select()
        msg.ShowDialog()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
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
            Me.cmdNuevo.Focus()
        End If
        ' Runs whatever the answer: the focus goes to the branch box when the user has no assigned
        ' branch ("NULL"), otherwise to the voucher type.
        If Principal.SucCodigoPertenece = "NULL" Then
            txtNumSucursal.Focus()
        Else
            TextBox3.Focus()
        End If
        msg.Dispose()
    End Sub

End Class
End Namespace
