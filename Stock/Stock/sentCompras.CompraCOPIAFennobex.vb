' Drives part of a purchase-entry form: it switches detail panels, checks a typed TPY number range
' against branch stock, and writes each purchase line's card ranges into its "Rangos" column. It
' also links an open payment order and exchanges payment-method tables with the ComprasFormaPago
' dialog. The remaining methods build or reload those payment tables, check that their totals
' match the purchase total, and compute a retention amount. The state they share is the form's
' DataTables (detTarjeta, detCompra, detFormaPago, dtCheque, dtTarjeta, dtNotaCredito,
' dtRetencion, dtTipoGasto). Whether cmdGrabar is enabled, and its exact caption ("&Grabar" or
' "&GrabarMod."), decides whether most handlers act at all.
Namespace Stock
Partial Public Class CompraCOPIAFennobex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Calls DeshabilitarPaneles before showing Panel9; the cmdSalirRango handler undoes this with
    ''' HabilitarPaneles and hides Panel9, so the two handlers must stay paired.
    ''' </summary>
    Private Sub cmdMostrarTPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarTPY.Click
        DeshabilitarPaneles()
        Panel9.Visible = True
        Panel9.BringToFront()
        cmdSalirRango.Focus()
    End Sub

    ''' <summary>
    ''' Same pattern as the TPY panel, but for Panel7; TextBox21 is disabled each time the panel
    ''' opens, so input there is locked until other code re-enables it.
    ''' </summary>
    Private Sub CmdMostrarESN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMostrarESN.Click
        DeshabilitarPaneles()
        Panel7.Visible = True
        Panel7.BringToFront()
        TextBox21.Enabled = False
        Button4.Focus()
    End Sub

    Private Sub cmdMostrarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarSimcard.Click
        DeshabilitarPaneles()
        Panel8.Visible = True
        Panel8.BringToFront()
        TextBox22.Enabled = False
        Button6.Focus()
    End Sub

    Private Sub pbEliminarTarjetas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarTarjetas.Click
        EliminarTarjeta()
    End Sub
    ''' <summary>
    ''' Closes the range panel opened by cmdMostrarTPY and returns focus to the product box
    ''' TextBox9.
    ''' </summary>
    Private Sub _Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalirRango.Click
        HabilitarPaneles()
        Panel9.Visible = False
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Fills in the range end (TextBox20) only when a start is typed and no end exists yet, so a
    ''' user-entered end is never overwritten. The end is then checked number by number against
    ''' branch stock.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim CantidadOrigen As Decimal = 0
        If TextBox5.Text.Trim.Length > 0 And TextBox20.Text.Trim.Length = 0 Then
            If IsNumeric(TextBox5.Text.Trim) Then
                ' Narrows the view to the current product to sum the quantity already assigned in
                ' earlier ranges; the filter is cleared right after so other code sees all rows
                ' again.
                detTarjeta.DefaultView.RowFilter = "CodProducto = " & Me.TextBox9.Tag & " "
                Dim cantidadRecor As Long = detTarjeta.DefaultView.Count - 1
                For i1 As Long = 0 To cantidadRecor
                    CantidadOrigen = CantidadOrigen + detTarjeta.DefaultView.Item(i1).Item("Cantidad")
                Next
                detTarjeta.DefaultView.RowFilter = ""
                ' End = start + remaining quantity - 1. Example: start 1000, CantidadAux 50,
                ' CantidadOrigen 20 gives 1000 + (50 - 1 - 20) = 1029, which covers the 30 numbers
                ' still unassigned.
                TextBox20.Text = Val(TextBox5.Text) + (CantidadAux - 1 - CantidadOrigen)

                ' Restores leading zeros lost by Val. Example: start "00100" with 10 remaining
                ' gives 109, which becomes "00109". If the end has more digits than the start,
                ' dif1 is negative and the loop does not run.
                If TextBox20.Text.Trim.Length <> TextBox5.Text.Trim.Length Then
                    Dim dif1 As Long = TextBox5.Text.Trim.Length - TextBox20.Text.Trim.Length
                    For i1 As Long = 1 To dif1
                        TextBox20.Text = "0" & TextBox20.Text
                    Next
                End If
            End If

            'validar el rango 
            'Buscar si el rango esta en stock
            'Buscar si el rango esta ya vendido 
            If TextBox20.Text.Length > 0 Then
                Dim ClienteTpy As String = ""
                'Validar 
                Dim J As Long
                Dim I As Long = Val(Me.TextBox5.Text)
                Dim K As Long = CDec(Me.TextBox20.Text)
                ' Each number in the range is looked up in TPYSTOCK for this branch (TextBox2.Tag)
                ' and product (TextBox9.Tag) with ESTADO = 0; a result of "0" means the number is
                ' not in stock.
                For J = I To K
                    ClienteTpy = funcion.Validar_Tabla("NUMPTY", "TPYSTOCK", "NUMPTY = '" & J & "' AND CODSUCURSAL = " & Me.TextBox2.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & Me.TextBox9.Tag & " ----", "", EmpCodigo)
                    If ClienteTpy <> "0" Then
                        Mensaje("El número de TPY " & ClienteTpy & " ya existe en su stock")
                        Dim J1 As Long = J - 1
                        ' On the first clash, the range is cut back to J - 1 if that number is
                        ' free; otherwise the end is cleared. Example: for range 100–109 with 105
                        ' taken, the end becomes 104; if 100 itself is taken, the end is cleared
                        ' and focus goes back to the start.
                        If J > I AndAlso funcion.Validar_Tabla("NUMPTY", "TPYSTOCK", "NUMPTY = '" & J1 & "' AND CODSUCURSAL = " & Me.TextBox2.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & Me.TextBox9.Tag & " ----", "", EmpCodigo) = "0" Then
                            Me.TextBox20.Text = J1
                            Exit For
                        Else
                            Me.TextBox20.Text = ""
                            Me.TextBox5.Focus()
                            Exit For
                        End If

                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes into each detCompra row's "Rangos" column every detTarjeta range for that row's
    ''' CodProducto; callers read the result from that column.
    ''' </summary>
    Public Function CapturarRangos() As String
        Dim cadena As String = ""
        If detTarjeta.Rows.Count = 0 Then
            cadena = "0"
        End If

        cadena = ""
        Dim J, I As Long
        I = 0
        J = detCompra.Rows.Count - 1
        For I = 0 To J
            ' The filtered view only tests whether the product has any ranges; the inner scan
            ' walks Rows directly, which ignores the view filter.
            detTarjeta.DefaultView.RowFilter = "CodProducto = " & detCompra.Rows(I).Item("CodProducto") & " "
            If detTarjeta.DefaultView.Count > 0 Then
                detTarjeta.DefaultView.RowFilter = ""
                For K As Long = 0 To detTarjeta.Rows.Count - 1
                    If detCompra.Rows(I).Item("CodProducto") = detTarjeta.Rows(K).Item("CodProducto") Then
                        ' Example: product 7 with ranges 100–149 and 200–219 gets "100 / 149  --
                        ' 200 / 219  --  ", with two spaces on each side of every "--".
                        cadena = cadena & detTarjeta.Rows(K).Item("DesdeCodigo") & " / " & detTarjeta.Rows(K).Item("HastaCodigo") & Space(2) & " -- " & Space(2)
                    End If
                Next
            Else
                detTarjeta.DefaultView.RowFilter = ""
            End If
            detCompra.Rows(I).Item("Rangos") = cadena
            cadena = ""
        Next
        Return cadena
    End Function

    ''' <summary>
    ''' Acts only while the form is editable; the order-number lookup runs only in new-record mode
    ''' (caption "&amp;Grabar").
    ''' </summary>
    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
        If Me.cmdGrabar.Enabled = True Then
            If TextBox23.Text.Trim.Length <> 0 And Me.cmdGrabar.Text = "&Grabar" Then
                ' Accepts only an order in the purchase's currency (TextBox6.Tag) with positive
                ' balance, ESTADO = 1 and not yet tied to a purchase; the lookup's "0" result
                ' means no such order.
                Me.TextBox23.Text = funcion.Descripcion_Tabla("NROORDEN", "ORDENPAGO", "CODMONEDA = " & Val(TextBox6.Tag) & " AND SALDO > 0 AND NROORDEN = " & Val(Me.TextBox23.Text.Trim) & " AND CODEMPRESA = " & EmpCodigo & " AND ESTADO = 1 AND CODCOMPRA IS NULL ----", "", EmpCodigo)
                If Me.TextBox23.Text = "0" Then
                    Mensaje("Número Orden Pago no Existe...", WinPopup1)
                    TextBox23.Text = ""
                    TxtMoneda29.Text = 0
                    TextBox23.Focus()
                Else
                    ' Loads the order's amount into TxtMoneda29 and selects RadioButton1, which
                    ' VerificaRetencion requires before it will compute a retention.
                    TxtMoneda29.Text = funcion.Descripcion_Tabla("''), LTRIM(STR(IMPORTE,18,2)", "ORDENPAGO", "NROORDEN", Me.TextBox23.Text.Trim, EmpCodigo)
                    TxtMoneda29.TextoSQL(TxtMoneda29.Text)
                    RadioButton2.Checked = False
                    RadioButton1.Checked = True
                End If
            Else
                ' An emptied order number in new-record mode resets the linked amount to zero.
                If Me.cmdGrabar.Text = "&Grabar" Then
                    TxtMoneda29.Text = 0
                End If
            End If
        End If
    End Sub

    Private Sub Button7_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ImprimirComprobante()
    End Sub

    ''' <summary>
    ''' Shows the popup only for text other than "0", the value the lookup helpers return for "not
    ''' found", so their results can be passed straight in.
    ''' </summary>
    Private Sub Mensajes(ByVal Mensajes_desplegar As String)
        If Mensajes_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = Mensajes_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Needs a non-empty, non-zero purchase total in TxtMoneda12; otherwise it sends focus back to
    ''' TextBox9 without opening the dialog.
    ''' </summary>
    Private Sub cmdFormaPago_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFormaPago.Click
        COD_SUCURSAL = Me.TextBox8.Tag
        ' The empty check must come before CDec, because CDec of an empty string throws.
        If Me.TxtMoneda12.Text = "" Then
            Me.TextBox9.Focus()
            Exit Sub
        End If
        If CDec(Me.TxtMoneda12.Text) = 0 Then
            Me.TextBox9.Focus()
            Exit Sub
        End If
        Me.TipoComprobante = 0
        Dim Frm As New ComprasFormaPago
        Frm.canDecimales = candecimales
        ' Val gives 0 for a non-numeric purchase number.
        Frm.CodigoCompra = CLng(Val(Me.TextBox1.Text))
        Frm.TxtMonedaC1.Text = CDec(TxtMoneda1.Text)
        Frm.importeTotal = CDec(Me.TxtMoneda12.Text)
        Frm.NumMoneda = Me.TextBox6.Text.Trim
        ' Hands the form's current payment tables to the dialog, so it opens showing the payment
        ' data already entered.
        Frm.detFormaPagoDatos = detFormaPago
        Frm.detChequeDatos = dtCheque
        Frm.detNotaCreditoDatos = dtNotaCredito
        Frm.detTarjetaDatos = dtTarjeta
        Frm.detRetencionDatos = dtRetencion
        Frm.Label75.Text = Me.TxtMoneda12.Text
        Frm.Fecha3.Text = Me.Fecha1.Text
        Frm.DesProveedor = Me.Label19.Text.Trim
        Frm.CodProveedor = CLng(Val(Me.TextBox2.Tag))

        Frm.TipoComprobante = Me.TipoComprobante

        ' Depends on the exact caption text, including the "&" mnemonic; "&GrabarMod." marks
        ' editing of an existing purchase.
        If cmdGrabar.Text = "&GrabarMod." Then
            Frm.grabar = 1
        Else
            Frm.grabar = 0
        End If
        ' Empty retention total becomes 0 so that CDec on the next line cannot throw.
        If Me.TxtMoneda33.Text = "" Then
            Me.TxtMoneda33.TextoSQL(0)
        End If
        Frm.TxtTotalImporteRetencion.Text = CDec(Me.TxtMoneda33.Text)

        ' In editable mode, the dialog's tables replace the form's only on OK, and modificaPagos
        ' records whether that happened. When it happens, cmdFormaPago.Tag takes the dialog's
        ' date; on cancel it falls back to the purchase date Fecha1.
        If cmdGrabar.Enabled = True Then 'modificacion en formas de pago
            Frm.modificar = 1
            If Frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.detFormaPago = Frm.detFormaPago
                Me.dtCheque = Frm.dtCheque
                Me.dtTarjeta = Frm.dtTarjeta
                Me.dtNotaCredito = Frm.dtNotaCredito
                Me.dtRetencion = Frm.dtRetencion
                Me.timbradoRetencion = Frm.timbradoRetencion
                Me.cmdFormaPago.Tag = Frm.Fecha2.FechaCadena
                Me.modificaPagos = 1
            Else
                Me.cmdFormaPago.Tag = Me.Fecha1.FechaCadena
                Me.modificaPagos = 0
            End If
            Frm.Dispose()
            Me.cmdGrabar.Focus()
        Else
            ' In read-only mode the dialog only displays the data, and nothing is copied back.
            Me.modificaPagos = 0
            Frm.modificar = 0
            Frm.ShowDialog()
            Frm.Dispose()
            Me.cmdNuevo.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Builds the empty payment-line table keyed on LIN. IMPORTE and both COTIZACION columns hold
    ''' strings, so TotalFormaPago converts them when it sums.
    ''' </summary>
    Private Sub MakeTableFormaPago()
        detFormaPago = New DataTable("detFormaPago")

        Dim PrimaryKey(1) As DataColumn
        'creando las columnas para el detalle de ordenPago
        Dim Linea As New DataColumn("LIN", GetType(System.Int64))
        Dim CodTipoPago As New DataColumn("CODTIPOPAGO", GetType(System.Int64))
        Dim NumTipoPago As New DataColumn("NUMTIPOPAGO", GetType(System.String))
        Dim CodMoneda As New DataColumn("CODMONEDA", GetType(System.Int64))
        Dim NUMMONEDA As New DataColumn("NUMMONEDA", GetType(System.String))
        Dim Cotizacion1 As New DataColumn("COTIZACION1", GetType(System.String))
        Dim Cotizacion2 As New DataColumn("COTIZACION2", GetType(System.String))
        Dim Importe As New DataColumn("IMPORTE", GetType(System.String))
        Dim NumCaja As New DataColumn("NUMCAJA", GetType(System.String))
        Dim NumeroCaja As New DataColumn("NUMEROCAJA", GetType(System.String))
        Dim CodConcepto As New DataColumn("CODCONCEPTO", GetType(System.Int64))
        Dim NumConcepto As New DataColumn("NUMCONCEPTO", GetType(System.String))
        Dim DesConcepto As New DataColumn("DESCONCEPTO", GetType(System.String))
        Dim NumeroEgreso As New DataColumn("NUMEROEGRESO", GetType(System.String))

        detFormaPago.Columns.Add(Linea)
        PrimaryKey(0) = Linea
        detFormaPago.PrimaryKey = PrimaryKey
        detFormaPago.Columns.Add(CodTipoPago)
        detFormaPago.Columns.Add(NumTipoPago)
        detFormaPago.Columns.Add(CodMoneda)
        detFormaPago.Columns.Add(NUMMONEDA)
        detFormaPago.Columns.Add(Cotizacion1)
        detFormaPago.Columns.Add(Cotizacion2)
        detFormaPago.Columns.Add(Importe)
        detFormaPago.Columns.Add(NumCaja)
        detFormaPago.Columns.Add(NumeroCaja)
        detFormaPago.Columns.Add(CodConcepto)
        detFormaPago.Columns.Add(NumConcepto)
        detFormaPago.Columns.Add(DesConcepto)
        detFormaPago.Columns.Add(NumeroEgreso)

    End Sub
    'FORMA DE PAGO
    Private Sub MakeTableCheque()
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()

        Dim PrimaryKey(1) As DataColumn
        'creando las columnas para el detalle del dato del cheque
        Dim Linea As New DataColumn("Linea", GetType(System.Int32))
        Dim CodBanco As New DataColumn("CodBanco", GetType(System.Int32))
        Dim Banco As New DataColumn("Banco", GetType(System.String))
        Dim Cuenta As New DataColumn("Cuenta", GetType(System.String))
        Dim Numero As New DataColumn("Numero", GetType(System.String))
        Dim Beneficiario As New DataColumn("Beneficiario", GetType(System.String))
        Dim Vencimiento As New DataColumn("Vencimiento", GetType(System.String))
        Dim CodDebito As New DataColumn("CodDebito", GetType(System.Int32))

        dtCheque.Columns.Add(Linea)
        PrimaryKey(0) = Linea
        dtCheque.PrimaryKey = PrimaryKey
        dtCheque.Columns.Add(CodBanco)
        dtCheque.Columns.Add(Banco)
        dtCheque.Columns.Add(Cuenta)
        dtCheque.Columns.Add(Numero)
        dtCheque.Columns.Add(Beneficiario)
        dtCheque.Columns.Add(Vencimiento)
        dtCheque.Columns.Add(CodDebito)
    End Sub
    'tarjeta
    Private Sub MakeTableTarjetaFormaPago()
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()

        Dim PrimaryKey(1) As DataColumn
        'creando las columnas para el detalle de la tarjeta
        Dim Linea As New DataColumn("Linea", GetType(System.Int32))
        Dim CodTarjeta As New DataColumn("CodTarjeta", GetType(System.Int32))
        Dim TipoTarjeta As New DataColumn("TipoTarjeta", GetType(System.String))
        Dim Numero As New DataColumn("Numero", GetType(System.String))

        dtTarjeta.Columns.Add(Linea)
        PrimaryKey(0) = Linea
        dtTarjeta.PrimaryKey = PrimaryKey
        dtTarjeta.Columns.Add(CodTarjeta)
        dtTarjeta.Columns.Add(TipoTarjeta)
        dtTarjeta.Columns.Add(Numero)

    End Sub
    'nota credito 
    Private Sub MakeTableNotaCredito()
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()

        Dim PrimaryKey(1) As DataColumn
        'creando las columnas para el detalle de la nota de Credito
        Dim Linea As New DataColumn("Linea", GetType(System.Int32))
        Dim Numero As New DataColumn("Numero", GetType(System.String))
        dtNotaCredito.Columns.Add(Linea)
        PrimaryKey(0) = Linea
        dtNotaCredito.PrimaryKey = PrimaryKey
        dtNotaCredito.Columns.Add(Numero)

    End Sub

    'RETENCION
    Private Sub MakeTableRetencion()
        dtRetencion = New DataTable("dtRetencion")
        dtRetencion.Clear()

        Dim PrimaryKey(1) As DataColumn
        'creando las columnas para el detalle de la retencion
        Dim Linea As New DataColumn("Linea", GetType(System.Int32))
        Dim CodComprobanteRet As New DataColumn("CODCOMPROBANTERET", GetType(System.Int32))
        Dim NumComprobanteRet As New DataColumn("NUMCOMPROBANTERET", GetType(System.String))
        Dim DesComprobanteRet As New DataColumn("DESCOMPROBANTERET", GetType(System.String))
        Dim CodigoRet As New DataColumn("CODIGORET", GetType(System.String))
        Dim NumeroRet As New DataColumn("NUMERORET", GetType(System.String))
        Dim FechaRet As New DataColumn("FECHARET", GetType(System.String))
        Dim TimbradoRet As New DataColumn("TIMBRADORET", GetType(System.String))

        dtRetencion.Columns.Add(Linea)
        PrimaryKey(0) = Linea
        dtRetencion.PrimaryKey = PrimaryKey
        dtRetencion.Columns.Add(CodComprobanteRet)
        dtRetencion.Columns.Add(NumComprobanteRet)
        dtRetencion.Columns.Add(DesComprobanteRet)
        dtRetencion.Columns.Add(CodigoRet)
        dtRetencion.Columns.Add(NumeroRet)
        dtRetencion.Columns.Add(FechaRet)
        dtRetencion.Columns.Add(TimbradoRet)
    End Sub

    'PRUEBA
    Private Sub CargarFormaDePago()
        MakeTableFormaPago()
        MakeTableCheque()
        MakeTableTarjetaFormaPago()
        MakeTableNotaCredito()
        MakeTableRetencion()
        detFormaPago = sentCompras.DsRecorrerFormasPago(Val(TextBox1.Text))
        dtCheque = sentCompras.DsRecorrerCheque(Val(TextBox1.Text))
        dtTarjeta = sentCompras.DsRecorrerTarjeta(Val(TextBox1.Text))
        dtNotaCredito = sentCompras.DsRecorrerNotaCredito(Val(TextBox1.Text))
        dtRetencion = sentCompras.DsRecorrerRetencion(Val(TextBox1.Text))

    End Sub

    ''' <summary>
    ''' Same load pattern for expense-type lines of the current purchase.
    ''' </summary>
    Private Sub CargarTipoGasto()
        MakeTableTipoGasto()
        dtTipoGasto = sentCompras.DsRecorrerDetalleTipoGasto(Val(TextBox1.Text))
    End Sub
    'PRUEBA HASTA ACA
    ''Funciones de suma de Formas de pago
    Private Function TotalFormaPago() As Boolean
        Dim DecimalesImporte As Integer
        Dim importe As Decimal = 0
        Dim ImporteGs As Decimal = 0
        Dim ImporteFormaPago As Decimal = 0
        Dim CotizacionVenta As Decimal
        Dim J As Integer
        For J = 0 To Me.detFormaPago.Rows.Count - 1
            ImporteFormaPago = detFormaPago.Rows(J).Item("IMPORTE")
            If Me.TextBox6.Text = detFormaPago.Rows(J).Item("NUMMONEDA") Then
                importe = importe + CDec(detFormaPago.Rows(J).Item("IMPORTE"))
            Else
                CotizacionVenta = detFormaPago.Rows(J).Item("COTIZACION1")
                ImporteGs = ImporteFormaPago * CotizacionVenta
                CotizacionVenta = detFormaPago.Rows(J).Item("COTIZACION2")
                If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox6.Text, EmpCodigo) = 0 Then
                    DecimalesImporte = 0
                Else
                    DecimalesImporte = CANDECIMALESIMPORTE
                End If
                importe = importe + Math.Round((ImporteGs / CotizacionVenta), DecimalesImporte)
            End If
        Next
        If importe <> CDec(Me.TxtMoneda12.Text) And importe <> 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Adds exempt plus taxed amounts of rows whose MOVIMIENTO is 1 and compares the total with
    ''' TxtMoneda9; as with payments, a zero total is accepted.
    ''' </summary>
    Private Function TotalTipoGasto() As Boolean
        Dim importe As Decimal = 0
        Dim J As Integer
        For J = 0 To Me.dtTipoGasto.Rows.Count - 1
            If dtTipoGasto.Rows(J).Item("MOVIMIENTO") = 1 Then
                importe = importe + CDec(dtTipoGasto.Rows(J).Item("IMPORTEEXENTA")) + CDec(dtTipoGasto.Rows(J).Item("IMPORTEGRAVADA"))
            End If
        Next
        If importe <> CDec(Me.TxtMoneda9.Text) And importe <> 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Computes a retention only in editable mode with RadioButton1 selected; every other path sets
    ''' GenerarRetencion to 0 and the retention (TxtMoneda33) to 0.
    ''' </summary>
    Private Sub VerificaRetencion()
        If Me.cmdGrabar.Enabled = True And Me.RadioButton1.Checked = True Then
            Dim dtBuscaCod As New DataTable
            dtBuscaCod.Rows.Clear()
            TxtMoneda33.Text = 0
            ' An empty purchase date is replaced with today's date before the retention is worked
            ' out.
            If Fecha1.FechaCadena = "" Then
                Me.Fecha1.Text = Today.ToShortDateString()
            End If
            If TxtMoneda9.Text <> "" And TxtMoneda11.Text <> "" Then
                If CDec(TxtMoneda8.Text) - CDec(TxtMoneda11.Text) >= CDec(TxtMoneda31.Text) Then 'verificamos que el total menos el iva menor exenta lo que queda seria lo gravado, y de ese importe, cual es mayor que la base imponible que definimos
                    GenerarRetencion = 1
                    ' Retention = TxtMoneda11 × percentage / 100. Example: 10000 at 30 gives 3000,
                    ' rounded to candecimales.
                    TxtMoneda33.Text = Math.Round(((CDec(TxtMoneda11.Text) * CDec(TxtMoneda30.Text)) / 100), candecimales)
                    TxtMoneda33.TextoSQL(TxtMoneda33.Text)
                Else
                    GenerarRetencion = 0
                    TxtMoneda33.TextoSQL(0)
                End If
            Else
                GenerarRetencion = 0
                TxtMoneda33.TextoSQL(0)
            End If
        Else
            GenerarRetencion = 0
            TxtMoneda33.TextoSQL(0)
        End If

    End Sub
    ''' <summary>
    ''' Binds TxtMoneda30 and TxtMoneda31 to the default retention type's PORCENTAJE and BASEMINIMA
    ''' from the "Table" result of funcion.Predeterminado.
    ''' </summary>
    Private Sub PorcentajePredeterminado()
        Try
            Dim dt As New DataSet()
            TxtMoneda30.Text = ""
            dt = funcion.Predeterminado("CODTIPORETEN", "PORCENTAJE", "BASEMINIMA", "TIPORETENCION", EmpCodigo, "PRIORIDAD")
            ' Existing bindings are cleared first, because adding a second binding to the same
            ' Text property throws.
            TxtMoneda30.DataBindings.Clear()
            TxtMoneda31.DataBindings.Clear()
            TxtMoneda30.TxtMonedaDecimales = 2
            TxtMoneda31.TxtMonedaDecimales = candecimales
            TxtMoneda30.DataBindings.Add(New System.Windows.Forms.Binding("Text", dt, "Table.PORCENTAJE"))
            TxtMoneda31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dt, "Table.BASEMINIMA"))
            TxtMoneda30.TextoSQL(TxtMoneda30.Text)
            TxtMoneda31.TextoSQL(TxtMoneda31.Text)
            ' The minimum base is divided by TxtMoneda1's value. Example: 700000 / 7000 = 100, so
            ' VerificaRetencion compares it on that scale.
            TxtMoneda31.Text = Math.Round(CDec(TxtMoneda31.Text) / CDec(Me.TxtMoneda1.Text), candecimales)
            TxtMoneda31.TextoSQL(TxtMoneda31.Text)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Runs even after an exception, so a missing percentage is always reported.
            If TxtMoneda30.Text = "" Then
                Mensaje("No existe un porcentaje predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' On every change in editable mode, the supplier's EXENTO flag is queried; suppliers with
    ''' EXENTO = 0 get the retention recomputed, and all others have both retention fields zeroed.
    ''' </summary>
    Private Sub TxtMoneda11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda11.TextChanged
        If Me.cmdGrabar.Enabled = True Then
            If funcion.Validar_Tabla("EXENTO", "PROVEEDOR", "NUMPROVEEDOR", Me.TextBox2.Text, EmpCodigo) = 0 Then
                VerificaRetencion()
            Else
                TxtMoneda32.Text = 0
                TxtMoneda33.Text = 0
            End If
        End If
    End Sub
End Class
End Namespace
