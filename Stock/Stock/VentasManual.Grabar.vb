' Validates a manually entered sale from the form's fields and its data tables, saves it, prints
' it and resets the form. Grabar runs a fixed chain of checks (required lookups, line limit, cash
' or credit payment consistency, credit limit, authorization in mode 2, duplicate invoice number),
' may swap the seller, then inserts or modifies through sentVentas depending on cmdGrabar's
' caption. Every step shares form-level state such as detVentas, detCobranza, dtFormaCobro,
' vuelto, sino and the autoriza flags. ConfirmarVendedor sets sino, which Grabar reads right after
' calling it. PrimerVencimiento derives the installment count and first due date, and Cancelar
' clears the form after confirmation.
Imports Funcion

Namespace Stock
Partial Public Class VentasManual
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each failed check shows a message, usually focuses the offending control and returns without
    ''' saving; because the checks form one ElseIf chain, only the first problem is reported. A Tag
    ''' of 0 means the lookup behind that textbox was not resolved.
    ''' </summary>
    Private Sub Grabar()


        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
            Exit Sub
        ElseIf TextBox3.Tag = 0 Then
            Mensaje("Ingrese un Tipo de Comprobante")
            TextBox3.Focus()
            Exit Sub
        ElseIf TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda")
            TextBox6.Focus()
            Exit Sub
        ElseIf TextBox7.Tag = 0 Then
            Mensaje("Ingrese un Vendedor")
            TextBox7.Focus()
            Exit Sub
        ElseIf TextBox28.Tag = 0 Then
            Mensaje("Ingrese un Medico")
            TextBox28.Focus()
            Exit Sub

        ElseIf TextBox4.Text.Length <> 13 Then
            Mensaje("El numero de factura debe tener 13 digitos")
            TextBox4.Focus()
            Exit Sub

        ElseIf TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub

            'VALIDAR CONDICION
        ElseIf TextBox21.Tag = 0 Then
            Mensaje("Ingrese una Lista de Precio")
            TextBox21.Focus()
            Exit Sub

        ElseIf TextBox24.Tag = 0 Then
            Mensaje("Ingrese una Condicion de pago")
            TextBox24.Focus()
            Exit Sub

        ElseIf TextBox27.Text = "" Then
            Mensaje("Ingrese un Programa")
            TextBox27.Focus()
            Exit Sub

        End If

        ' And binds tighter than Or, so this reads (rows over limit And EstadoDetalle = 0 And Tag
        ' = 1) Or (same with Tag = 2). With cantidadLineas 24, 25 detail rows block saving in
        ' either mode.
        If detVentas.Rows.Count > cantidadLineas And EstadoDetalle = 0 And Me.Tag = 1 Or detVentas.Rows.Count > cantidadLineas And EstadoDetalle = 0 And Me.Tag = 2 Then

            MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
            Exit Sub
        End If

        ' TextBox13 holds the payment condition, 0 for cash and 1 for credit.
        If CDbl(TextBox13.Text) = 0 Then ' venta contado 
            If dtFormaCobro.Rows.Count = 0 Then
                Mensaje(" No puede grabar, aun no tiene forma de cobro ")
                Exit Sub
            Else

                ' Payments are summed across all rows of dtFormaCobro. With a total of 100000 and
                ' payments of 120000, a nonzero vuelto lets the sale pass, while vuelto 0 demands
                ' an exact match and stops at the second branch.
                Dim ImporteFormatoCobro As Decimal = 0
                Dim fila As Integer
                For fila = 0 To dtFormaCobro.Rows.Count - 1
                    ImporteFormatoCobro += dtFormaCobro.Rows(fila).Item("IMPORTE")
                Next
                If ImporteFormatoCobro < CType(TxtMoneda12.Text, Decimal) Then
                    Mensaje(" No puede grabar, el total de forma de cobro es menor al total de la Factura... ")
                    Exit Sub
                ElseIf vuelto = 0 And ImporteFormatoCobro <> CType(TxtMoneda12.Text, Decimal) Then
                    Mensaje("ATENCIÓN! debe actualizar los detalles de la forma de cobro!")
                    Button2.Focus()
                    Exit Sub
                End If
            End If
            ' A cash sale must not carry installment rows.
            If detCobranza.Rows.Count <> 0 Then
                MsgBox("Esta tratando de grabar una venta contado con cuotas generadas!", MsgBoxStyle.Critical, "ATENCIÓN!")
                RadioButton1.Focus()
                Exit Sub
            End If
        End If
        ' Runs before the credit block, which reads totalsaldo and totalcheques.
        saldocliente()

        If CDbl(TextBox13.Text) = 1 Then

            Dim mensajeAlerta As String
            Dim valor As Integer = 0
            autorizavenci = 0

            If ControlLimite = 1 Then
                Dim totalRestante As Decimal = 0
                Dim codTipoMoneda As Decimal = CType(TxtMoneda1.Text, Decimal)
                Dim ImporteTotalGs As Decimal = CType(TxtMoneda12.Text, Decimal)
                ' Exposure is existing balance plus cheques plus this invoice converted by the
                ' rate. Example: 500000 + 100000 + 50 × 7000 = 950000, which is above a
                ' LimiteCredito of 900000 and sets valor to 2.
                totalRestante = totalsaldo + totalcheques + ImporteTotalGs * codTipoMoneda
                If totalRestante > LimiteCredito Then
                    valor = 2
                End If
            End If
            Select Case valor

                Case 1
                    mensajeAlerta = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"
                    MessageBox.Show(mensajeAlerta)
                    Exit Sub
                Case 2
                    mensajeAlerta = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                    MessageBox.Show(mensajeAlerta)
                    Exit Sub
                Case 3
                    mensajeAlerta = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"
                    MessageBox.Show(mensajeAlerta)
                    Exit Sub

            End Select

            ' A credit sale must not carry cash payment rows.
            If dtFormaCobro.Rows.Count <> 0 Then
                MsgBox("Esta tratando de grabar una venta a crédito con formas de cobro!", MsgBoxStyle.Critical, "ATENCIÓN!")
                RadioButton2.Focus()
                Exit Sub
            End If
        End If


        TextBox22.Text = ""
        If CDbl(TextBox13.Text) = 1 Then 'CREDITO
            ' With no installments yet, cuotas() is called and saving stops, so the user has to
            ' save again. Otherwise the installment totals are recomputed and must equal the
            ' invoice total.
            If detCobranza.Rows.Count = 0 Then
                cuotas()
                Exit Sub
            Else
                MakeTotalesCobranza2()

                If CType(TxtMoneda14.Text, Decimal) <> CType(TxtMoneda12.Text, Decimal) Then
                    Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                    CargarFormaPago = 3
                    RadioButton2.Focus()
                    Exit Sub
                End If
            End If
        Else
            ' A new DataSet has no tables, so the grid gets Nothing as its source and shows no
            ' installment rows.
            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detCobranza")
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        End If

        ' The saving user defaults to the logged-in user. In mode 2 an authorization dialog must
        ' return Tag True and the "Ventas" menu permission must be granted before saving
        ' continues.
        UsuarioVenta = UsuCodigo

        If Me.Tag = 2 Then
            Dim frm As Stock.AccesoAutorizado
            frm = New Stock.AccesoAutorizado
            frm.ShowDialog()
            If frm.Tag = True Then
                frm.Dispose()
                ModuloCodigo = "Ventas"
                If Entrar_OpciondeMenu(Stock.UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then ' si el permiso es denegado
                    MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", 16, "Control de Acceso")
                    Exit Sub
                End If

                UsuarioVenta = UsuCodigo
            Else
                frm.Dispose()
                MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                Exit Sub ' no accede al boton de grabar
            End If
        End If

        ' The duplicate check runs only for new vouchers. The filter ends in "and NUMVENTA", so
        ' Descripcion_Tabla compares that column with TextBox4.Text within this branch, stamp,
        ' voucher type and cutoff date. A returned value equal to the entered number means it is
        ' already taken.
        If Me.cmdGrabar.Text = "&Grabar" Then
            If Descripcion_Tabla("NUMVENTA", "VENTAS", "CODSUCURSAL = " & Val(txtNumSucursal.Tag) & " and FECHAVENTA > cast('31/03/2013 23:59:59 ' as datetime) AND NROTIMBRADO=" & Timbrado & " and CODCOMPROBANTE = " & Val(TextBox3.Tag) & " and NUMVENTA" _
               , TextBox4.Text, EmpCodigo) = TextBox4.Text Then
                Mensaje("Número Comprobante ya Existe")
                Exit Sub
            End If
        End If

        ' In mode 1, small sales of type "14" (under 200000 in base currency) or "15" (under
        ' 100000) whose seller is not "1" prompt a switch to seller 1. Example: 20 × 7000 = 140000
        ' with type 14 and seller 5 prompts. Any answer other than "SI" keeps the seller and
        ' saving continues.
        If Me.Tag = 1 Then
            Dim granImporte As Decimal = 0
            Dim cotiGrabar As Decimal = CType(TxtMoneda1.Text, Decimal)
            Dim totImporteGrabar As Decimal = CType(TxtMoneda12.Text, Decimal)
            granImporte = totImporteGrabar * cotiGrabar
            If TextBox3.Text.Trim = "14" And granImporte < 200000 And TextBox7.Text.Trim <> "1" Or
                TextBox3.Text.Trim = "15" And granImporte < 100000 And TextBox7.Text.Trim <> "1" Then
                Call ConfirmarVendedor()
                If sino = "SI" Then
                    TextBox7.Text = "1"
                    Label29.Text = ""

                    ' After the swap, the seller's tag, name and commission are looked up again so
                    ' the saved record matches seller 1.
                    TextBox7.Tag = Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                    If TextBox7.Tag = 0 Then
                        Mensaje("Codigo no existe...Verifique!!!")
                        TextBox7.Focus()
                        Exit Sub
                    Else

                        Label29.Text = Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                        comision = TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                    End If
                End If
            End If
        End If

        ' descuentaPrecioNeto is called only when TxtMoneda27 has text.
        If TxtMoneda27.Text.Length > 0 Then Call descuentaPrecioNeto()
        Dim numPedido As String
        Dim numProvisorio As String
        ' With no order detail rows, lblPedido.Tag is taken as a provisional number; otherwise it
        ' is taken as the order number.
        If detallePedido.Rows.Count = 0 Then
            numPedido = "NULL"
            numProvisorio = lblPedido.Tag
        Else
            numPedido = lblPedido.Tag
            numProvisorio = "NULL"
        End If

        ' Both run before the insert, which receives promediocomision.
        Call CalculaPromedioComision()

        Call ParametrosContables()
        If Me.cmdGrabar.Text = "&Grabar" Then
            ' The insert returns the new CODVENTA into TextBox1, and 0 signals failure. The stored
            ' NUMVENTA is then read back, and the user is told when it differs from the typed
            ' number.
            TextBox1.Text = sentVentas.insertarConCobroManual(TextBox6.Tag, UsuarioVenta, EmpCodigo, txtNumSucursal.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text,
                    TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, TextBox28.Tag, TextBox30.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, IpMaquina, tipoprecio, TextBox18.Text, IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, NroTimbrado, NumCaja, vuelto, TextBox27.Tag, dtFormaCobro, dtCheque, dtTarjeta, dtDeposito, dtNotaCredito, apoyos, CodCobrador, StockNegativo, codapoyo, Timbrado, Principal.IVA_VENTAS, IRE_VENTAS, IRP_RSP_VENTAS, NOIMPUTA_VENTAS, TextBox33.Tag, TextBox33.Text, Val(lblPedido.Tag), Val(TextBox27.Tag), 0, 0, "0", TextBox31.Text)

            If TextBox1.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If
            numero = Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
            If numero <> TextBox4.Text Then
                Mensaje("Registro grabado con Numero de Comprobante: " & numero)
            Else
                Mensaje("Registro grabado correctamente")
            End If
            Call EliminarPedidoNoCubierto()
        End If

        ' The modify path updates the record identified by TextBox1.Text.
        If Me.cmdGrabar.Text = "&GrabarMod." Then
            If sentVentas.Modificar(TextBox1.Text, TextBox6.Tag, UsuarioVenta, EmpCodigo, txtNumSucursal.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text,
                  TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, TextBox28.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, IpMaquina, tipoprecio, TextBox18.Text, IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, TextBox27.Tag, TextBox31.Text, "") Then
                Mensaje("Registro grabado correctamente")
            Else
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If
        End If

        ' This is reached only after a successful save, because every failure above returns.
        CheckBox1.Enabled = True
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True

        HabilitarBotones()

        cmdNuevo.Focus()

        CargarDatos = True

        ' These follow-up calls run after the sale is stored, and a failure is only reported.
        ' Authorizations are cleared only when a due-date or credit-limit authorization flag is
        ' set.
        If sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, UsuCodigo) = False Then Mensaje("Ha ocurrido un error al tratar de modificar")

        If autorizavenci = 1 Or autorizalimi = 1 Then
            If sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo) = False Then Mensaje("Ha ocurrido un error al tratar de modificar")
        End If
        ' The print routine is chosen by the voucher type text: "FAC" prints a full invoice, and
        ' "TICK" or "AUI" print a ticket after banimpreso is reset.
        If TextBox3.Text.Trim = "FAC" Then
            Call ImprimirComprobante()
        ElseIf TextBox3.Text.Trim = "TICK" Or TextBox3.Text.Trim = "AUI" Then
            banimpreso = 0
            Call Imprimir_Ticket()
        End If

        If TextBox1.Text <> 0 Then
        End If
        ' Resets the form for the next voucher.
        Nuevo()


    End Sub
    ''' <summary>
    ''' sino is cleared first, so closing the dialog without input leaves it empty. The answer is
    ''' trimmed and uppercased, so "si " counts as "SI".
    ''' </summary>
    Private Sub ConfirmarVendedor()
        Dim archivoMsg As New frmMensajeSiNo
        sino = ""
        archivoMsg.TextBox19.Focus()
        archivoMsg.Text = "ADVERTENCIA "
        archivoMsg.Label35.Text = "ESTA VENTA DEBE SER GRABADA CON VENDEDOR Nº -- 1 -- "
        archivoMsg.Label1.Text = "--- CONFIRME ESTE CAMBIO ---"
        archivoMsg.ShowDialog()
        sino = archivoMsg.TextBox19.Text.Trim.ToUpper
        archivoMsg.Dispose()
    End Sub

    ''' <summary>
    ''' Terms of 30 days or less give a single due date at diasVencimiento with 0 installments.
    ''' Longer terms split into monthly installments only when days/30 has no fraction: 90 gives 3
    ''' installments with the first due 30 days after the TextBox5 date, while 45 gives 0
    ''' installments due at 45 days.
    ''' </summary>
    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = (diasVencimiento / 30)
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If
        End If
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub

    ''' <summary>
    ''' The dialog opens with No preselected. On Yes, the same discount and authorization cleanup as
    ''' after a save runs, then the detail and the form are cleared.
    ''' </summary>
    Private Sub Cancelar()

        Dim archivoMsg As New frmMensaje
        archivoMsg.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        archivoMsg.cmdNo.Select()

        archivoMsg.ShowDialog()
        If archivoMsg.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            If sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, UsuCodigo) = False Then Mensaje("Ha ocurrido un error al tratar de modificar")
            If autorizavenci = 1 Or autorizalimi = 1 Then
                If sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo) = False Then Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
            detVentas.Clear()
            limpiar()
            limpiarDetalle()
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            CheckBox1.Enabled = True
            HabilitarBotones()
            CargarDatos = True 'Carga una nueva lista
            cmdNuevo.Focus()

        End If

        ' The focus move runs whatever the answer was: the branch field when SucCodigoPertenece is
        ' "NULL", otherwise the voucher type.
        If SucCodigoPertenece = "NULL" Then
            txtNumSucursal.Focus()
        Else : TextBox3.Focus()
        End If

        archivoMsg.Dispose()
    End Sub


End Class
End Namespace
