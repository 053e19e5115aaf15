' Validates the electronic debit invoice form and then saves it as a new record or as changes to
' an existing one, depending on the save button's caption. The checks run in a fixed order and
' each failure shows a message and leaves the sub at once, so later checks and the save only
' happen when every earlier one passes. The checks cover the header selections, exchange rates,
' detail lines, stock, credit limit, credit installments, access and duplicate numbers. After the
' save the discount records are updated, pending authorizations may be cleared, the voucher is
' printed and a new document is started.
Option Explicit On
Imports BD.Datos
Imports Funcion.Funcion
Imports TxtMoneda.TxtMoneda
Imports TxtConta.TxtConta
Imports System.Math
Imports SentLimireCredito.sentLimiteCredito
Imports SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
Imports SentVentas.Ventas


Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    Private Sub Grabar_ANTES()
        With Me
            ' A Tag of 0 means no valid code was selected for the field, the same convention used
            ' for the salesperson lookup further down.
            If .txtCliente.Tag = 0 Then
                Mensaje("Ingrese un Cliente")
                .txtCliente.Focus()
                Exit Sub
            End If

            If .TextBox6.Tag = 0 Then
                Mensaje("Ingrese una Moneda")
                .TextBox6.Focus()
                Exit Sub
            End If

            If .TxtMoneda1.Text = "" Then
                Mensaje("Ingrese una Cotizacion")
                .TxtMoneda1.Focus()
                Exit Sub

            Else
                ' Val returns 0 for non-numeric text too, so a rate such as "abc" is rejected here
                ' as well as a literal zero.
                If Val(.TxtMoneda1.Text) = 0 Then
                    Mensaje("La cotizacion no puede ser 0")
                    .TxtMoneda1.Focus()
                    Exit Sub
                End If

            End If

            If .TxtMoneda2.Text = "" Then
                Mensaje("Ingrese una Cotizacion")
                .TxtMoneda2.Focus()
                Exit Sub

            Else
                If Val(.TxtMoneda2.Text) = 0 Then
                    Mensaje("La cotizacion no puede ser 0")
                    .TxtMoneda2.Focus()
                    Exit Sub
                End If

            End If

            If detVentas.Rows.Count = 0 Then
                Mensaje("El comprobante número " & .TextBox4.Text & " no contiene lineas de Detalle ")
                Exit Sub
            End If

            If .TextBox24.Tag = 0 Then
                Mensaje("Ingrese una Condicion de pago")
                .TextBox24.Focus()
                Exit Sub
            End If

            If .TextBox21.Tag = 0 Then
                Mensaje("Ingrese una Lista de Precio")
                .TextBox21.Focus()
                Exit Sub
            End If

            If .TextBox23.Tag = 0 Then
                Mensaje("Ingrese un Repartidor")
                .TextBox23.Focus()
                Exit Sub
            End If

            'verificar  que los productos tengan stock - Algunos clientes aceptan entrega parcial del pedido
            Dim i As Integer
            Dim CantidadStock As Decimal
            ' Stops at the first line that ValidarCantidad reports as 0 for this branch, so a
            ' single short product blocks the whole invoice.
            For i = 0 To detVentas.Rows.Count - 1

                CantidadStock = ValidarCantidad(detVentas.Rows(i)("CODPRODUCTO"), Val(.txtNumSucursal.Tag), detVentas.Rows(i)("CANTIDAD"))

                If CantidadStock = 0 Then

                    MsgBox("El Producto " & detVentas.Rows(i)("CODIGO") & " " & detVentas.Rows(i)("DESCRIPCION") & vbCrLf & "no tiene stock suficiente para cubrir este pedido." & vbCrLf & "Esta factura no se procesará.", MsgBoxStyle.Information, "Verificación de Stock")
                    Exit Sub
                End If

            Next

            ' A value of 1 in TextBox13 marks a credit sale, which is the only case where the
            ' credit limit and the installment grid are checked.
            If .TextBox13.Text = 1 Then

                Dim cont As Integer = 0

                ' The flag is reset on every save attempt; it is read again after saving to decide
                ' whether authorizations must be cleared.
                autorizavenci = 0
                If ControlLimite = 1 Then
                    Dim limitecre As Decimal
                    limitecre = 0
                    Dim cotiza As Decimal = .TxtMoneda1.Text
                    Dim saldo As Decimal = .TxtMoneda12.Text

                    ' Existing balances plus this document converted by the rate; e.g. 1,000,000 +
                    ' 500,000 + 100 × 7,000 = 2,200,000, which exceeds a limit of 2,000,000 and
                    ' sets cont to 2.
                    limitecre = (totalsaldo + totalcheques) + (saldo * cotiza)

                    If limitecre > LimiteCredito Then
                        cont = 2
                    End If
                End If

                ' Only the value 2 is assigned above; any case that matches shows its message and
                ' stops the save without recording anything.
                Select Case cont
                    Case 1
                        Dim mensajes As String
                        mensajes = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"
                        MessageBox.Show(mensajes)
                        Exit Sub
                    Case 2
                        Dim mensajes As String
                        mensajes = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                        MessageBox.Show(mensajes)
                        Exit Sub
                    Case 3
                        Dim mensajes As String
                        mensajes = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"
                        MessageBox.Show(mensajes)
                        Exit Sub
                End Select

            End If

            .TextBox22.Text = ""
            'Muestra datos en la grilla de cobranzas(credito)
            If .TextBox13.Text = 1 Then
                ' With no installments yet, cuotas() is run and the save ends, so the user has to
                ' press save again once the installments exist.
                If detCobranza.Rows.Count = 0 Then
                    cuotas()
                    Exit Sub
                Else
                    ' Called before TxtMoneda14 is read so the comparison below uses the totals of
                    ' the current installment rows.
                    MakeTotalesCobranza2()
                    Dim totalCredito As Decimal = Me.TxtMoneda14.Text
                    Dim totalComprobante As Decimal = Me.TxtMoneda12.Text
                    ' A credit total that differs from the document total is rejected.
                    If totalCredito <> totalComprobante Then
                        Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                        ' Sends the user back to the payment options by setting the form's payment
                        ' mode and focusing the second radio button.
                        CargarFormaPago = 3
                        RadioButton2.Focus()
                        Exit Sub
                    End If
                End If
            Else
                ' For a non-credit sale the installment grid is rebound to a fresh DataSet so rows
                ' from an earlier credit entry are not shown.
                MakeDataStyleCobranza()
                myDataSet2 = New DataSet("detCobranza")
                DgCuotas.DataSource = myDataSet2.tables("detCobranza")
            End If

            ' The logged-in user is recorded as the seller unless the authorization path below
            ' changes it.
            UsuarioVenta = UsuCodigo

            ' Tag 2 requires an extra authorization dialog, and then a menu permission check for
            ' the Ventas module, before saving is allowed.
            If Me.Tag = 2 Then

                Dim Acceso As New AccesoAutorizado
                Acceso.ShowDialog()

                If Acceso.Tag = True Then
                    ModuloCodigo = "Ventas"
                    If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                        MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                        Exit Sub
                    End If

                    UsuarioVenta = UsuCodigo
                Else
                    MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                    Exit Sub
                End If
            End If
            If Me.cmdGrabar.Text = "&Grabar" Then
                ' Only for new records: looks up the stamped number in VENTAS for the same branch
                ' and voucher type and rejects the save if the typed number is already there.
                If (sentFuncion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODSUCURSAL = " & Val(.txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & Val(.txtTipoComprobante.Tag) & " AND NUMVENTATIMBRADO", .TextBox4.Text, EmpCodigo)) = .TextBox4.Text Then
                    Mensaje("Comprobante ya Existe")
                    Exit Sub
                End If
            End If
            ' Tag 1 triggers the salesperson check for small documents whose salesperson is not
            ' already number 1.
            If Me.Tag = 1 Then
                Dim Total As Decimal = 0
                Dim CotizacionCredito As Decimal = .TxtMoneda1.Text
                Total = .TxtMoneda12.Text
                ' The total is converted with the rate before the thresholds apply; e.g. 20 ×
                ' 7,000 = 140,000 triggers for type 14 (below 200,000) but not for type 15 (not
                ' below 100,000).
                Total = Total * CotizacionCredito
                'solo controlamos al contado si el tipo de comprobante
                If (.txtTipoComprobante.Text.Trim = "14" And Total < 200000 And .TextBox7.Text.Trim <> "1") _
                    Or (.txtTipoComprobante.Text.Trim = "15" And Total < 100000 And .TextBox7.Text.Trim <> "1") Then
                    ConfirmarVendedor()
                    ' sino is set by ConfirmarVendedor; on "SI" salesperson number 1 is assigned,
                    ' its code is validated and its commission percentage is loaded.
                    If sino = "SI" Then
                        .TextBox7.Text = "1"
                        .Label29.Text = ""
                        .TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", .TextBox7.Text, EmpCodigo)
                        If .TextBox7.Tag = 0 Then
                            Mensaje("Codigo no existe...Verifique!!!")
                            .TextBox7.Focus()
                            Exit Sub
                        Else
                            .Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", .TextBox7.Text, EmpCodigo)
                            comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", .TextBox7.Text, EmpCodigo)
                        End If
                    End If
                End If

            End If


            ' promediocomision is computed here so the value passed to insertar or Modificar below is current.
            If TxtMoneda27.Text.Length > 0 Then
                ' The net price discount is applied only when TxtMoneda27 holds text.
                descuentaPrecioNeto()
            End If
            CalculaPromedioComision()
            If Me.cmdGrabar.Text = "&Grabar" Then
                ' The insert returns the new record's code into TextBox1; 0 means none was created.
                .TextBox1.Text = sentVentas.insertar(.TextBox6.Tag, UsuarioVenta, EmpCodigo, .txtNumSucursal.Tag, .txtCliente.Tag, .txtTipoComprobante.Tag, .TextBox4.Text, .TextBox5.Text, .TxtMoneda1.TxtMonedaBase, .TxtMoneda2.TxtMonedaBase, .TxtMoneda7.Tag, .TxtMoneda8.Tag, .TxtMoneda11.Tag, .TxtMoneda10.TxtMonedaBase, 0, .TextBox7.Tag, Estado, .TextBox11.Text, detVentas, detCobranza, .TextBox13.Text, IpMaquina, tipoprecio, .TextBox18.Text, IpMaquina2, codcompro, .TxtMoneda27.TxtMonedaBase, .TextBox29.Tag, .TextBox20.Tag, .TextBox24.Tag, .TextBox21.Tag, .TextBox23.Tag, .txtNumSucursal.Text, promediocomision, numSucursalPertenece, NroTimbrado, Val(.lblPedido.Tag), vuelto, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, CodCobrador, StockNegativo, Timbrado:=.txtTimbrado.Text, IVA_VENTAS:=IVA_VENTAS, IRE_VENTAS:=IRE_VENTAS, IRP_RSP_VENTAS:=IRP_RSP_VENTAS, NOIMPUTA_VENTAS:=NOIMPUTA_VENTAS, codPedido:="0", codpresupuesto:=0, entregado:=0, cuotas:="0")
                ' A returned 0 means nothing was stored, so the form stays as it is and the user
                ' can retry.
                If .TextBox1.Text = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If
                ' The stored number is read back because it can differ from the typed one, and the
                ' user is told which number was used.
                numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", .TextBox1.Text, EmpCodigo)
                If numero <> .TextBox4.Text Then
                    Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                Else
                    Mensaje("Registro grabado correctamente")
                End If
            End If
            If Me.cmdGrabar.Text = "&GrabarMod." Then

                ' Modificar returns a Boolean; on False the sub ends before the form is re-enabled
                ' or anything is printed.
                If sentVentas.Modificar(.TextBox1.Text, _
                                        .TextBox6.Tag, _
                                        UsuarioVenta, EmpCodigo, _
                                        .txtNumSucursal.Tag, _
                                        .txtCliente.Tag, _
                                        .txtTipoComprobante.Tag, _
                                        .TextBox4.Text, _
                                        .TextBox5.Text, _
                                        .TxtMoneda1.TxtMonedaBase, .TxtMoneda2.TxtMonedaBase, _
                                        .TxtMoneda7.Tag, .TxtMoneda8.Tag, _
                                        .TxtMoneda11.Tag, .TxtMoneda10.TxtMonedaBase, _
                                        0, _
                                        .TextBox7.Tag, _
                                        Estado, .TextBox11.Text, _
                                        detVentas, _
                                        detCobranza, .TextBox13.Text, _
                                        IpMaquina, tipoprecio, _
                                        .TextBox18.Text, IpMaquina2, codcompro, _
                                        .TxtMoneda27.TxtMonedaBase, _
                                        .TextBox29.Tag, _
                                        .TextBox20.Tag, _
                                        .TextBox24.Tag, _
                                        .TextBox21.Tag, _
                                        .TextBox23.Tag, CInt(.txtNumSucursal.Text), promediocomision, numSucursalPertenece, txtTimbrado.Text, 0) Then
                    Mensaje("Registro grabado correctamente")
                Else
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If

            End If
            ' Reached only after a successful insert or update; re-enables the input groups and
            ' buttons and marks the data as loaded.
            .GroupBox2.Enabled = True
            .GroupBox7.Enabled = True

            HabilitarBotones()
            .cmdNuevo.Focus()
            CargarDatos = True

            ' Runs for both new and modified records using the code now in TextBox1; a failure
            ' only shows a message and does not undo the saved sale.
            If Not sentdetpc.ModificarDescuento(EmpCodigo, .TextBox4.Tag, .TextBox1.Text, CLng(.TextBox5.Tag), 0, 0, UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
            ' Stored authorizations for this machine and branch are cleared only when either flag
            ' shows one was used.
            If autorizavenci = 1 Or autorizalimi = 1 Then
                If Not sentautorizacion.Limpiar(CLng(IpMaquina), EmpCodigo, CLng(.txtNumSucursal.Tag), UsuCodigo) Then
                    Mensaje("Ha ocurrido un error al tratar de modificar")
                End If
            End If

            ' Printing runs while the form still holds the saved document, and Nuevo then starts
            ' the next one.
            ImprimirComprobante()
            Nuevo()

        End With
    End Sub
End Class
End Namespace
