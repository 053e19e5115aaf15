' Prints an import purchase's reports and manages its list of payment methods. Editor fields are
' validated and copied into shared form fields (CodTipoPago, Moneda, cotizacion1, importeFormaPago
' and others). MakeDataSetFormaPago then writes those fields into the detFormaPago table, adding a
' row or, when modificarFormaPago is set, updating one. dgFormaPago shows that table through the
' style from MakeDataStyleFormaPago. A running total in the purchase currency is kept in
' importeIngresado, copied to TxtMoneda33 and followed by CalcularVuelto. MakeTableFormaPago must
' run before anything touches detFormaPago.
Imports Reportes
Imports Stock.WinPopup
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Data
Imports System.Drawing.Printing
Namespace Stock
Partial Public Class CompraImportacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Offers two separate prints, the payment order and then the purchase voucher, each after its
    ''' own yes/no question. nomImpresora is a form field, so a printer accepted for the first
    ''' report is reused by the second and its lookup loop is skipped.
    ''' </summary>
    Private Sub Imprimir()

        If MsgBox("¿Desea imprimir la Orden de Pago?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.Yes Then
            ' Keeps asking until a valid printer name is found or the user cancels. If the lookup
            ' keeps returning an invalid name, the user is asked again each time.
            Do While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora", WinPopup1)
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    ' The printer is looked up in DETPC by branch (TextBox8.Tag), voucher code
                    ' (TextBox3.Tag) and this machine's IP.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox8.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim prt As New System.Drawing.Printing.PrintDocument
                    prt.PrinterSettings.PrinterName = nomImpresora
                    ' PrinterSettings.IsValid checks the name against the printers installed on
                    ' this machine. An empty valid branch keeps the name, which ends the loop.
                    If prt.PrinterSettings.IsValid Then

                    Else
                        Mensaje("La impresora especificada no es válida", WinPopup1)

                        ' Resetting to empty keeps the loop running so the user can retry or
                        ' cancel.
                        nomImpresora = ""
                    End If
                    prt.Dispose()
                Else
                    Exit Do
                    'le clikeo al boton CANCELAR
                End If
            Loop
            ' Empty here means the user cancelled, so nothing is printed.
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso", WinPopup1)
            Else
                Mensaje("Imprimiendo comprobante", WinPopup1)
                reporte = New infOrdenPago
                ' The payment order report is fed by purchase number, converted with Val, so
                ' non-numeric text gives 0.
                reporte.SetDataSource(informe.InfOrdenPago(Val(TextBox1.Text)))
                reporte.PrintOptions.PrinterName = nomImpresora
                ' One copy, not collated, all pages (0, 0).
                reporte.PrintToPrinter(1, False, 0, 0)
            End If
        End If

        If MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.Yes Then
            Do While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora", WinPopup1)
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox8.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim prt As New System.Drawing.Printing.PrintDocument
                    prt.PrinterSettings.PrinterName = nomImpresora
                    If prt.PrinterSettings.IsValid Then

                    Else
                        Mensaje("La impresora especificada no es válida", WinPopup1)

                        nomImpresora = ""
                    End If
                    prt.Dispose()
                Else
                    Exit Do
                    'le clikeo al boton CANCELAR
                End If
            Loop
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso", WinPopup1)
            Else
                Mensaje("Imprimiendo comprobante", WinPopup1)
                reporte = New impCompraCosto
                ' The voucher report gets the raw purchase number text and the decimal count for
                ' amounts.
                reporte.SetDataSource(informe.ImpCompra(TextBox1.Text, candecimales))
                reporte.PrintOptions.PrinterName = nomImpresora
                reporte.PrintToPrinter(1, False, 0, 0)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each panel refreshes the grid matching its index (0 to 3) only when it becomes visible, not
    ''' when it is hidden.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible Then
            MostrarDataGrid(0)
        End If
    End Sub

    Private Sub Panel3_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Panel3.Visible Then
            MostrarDataGrid(1)
        End If
    End Sub

    Private Sub Panel4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Panel4.Visible Then
            MostrarDataGrid(2)
        End If
    End Sub
    Private Sub Panel5_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Panel5.Visible Then
            MostrarDataGrid(3)
        End If
    End Sub
    ''' <summary>
    ''' Validates the editor and turns it into a detFormaPago row. It then adds the amount to
    ''' importeIngresado and refreshes the grid and change. Any validation failure leaves focus on
    ''' the offending field and changes nothing.
    ''' </summary>
    Private Sub AgregarDetalleFormaPago()
        If TextBox5.Text = "" Then
            Mensaje("Ingrese una Forma de Pago", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If
        If TextBox24.Text = "" Then
            Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox24.Focus()
            Exit Sub
        End If
        ' Both exchange rates must be non-empty and non-zero. CDec throws on non-numeric text.
        If TxtMoneda36.Text.Trim = "" OrElse CDec(TxtMoneda36.Text.Trim) = 0 Then
            Mensaje("Ingrese una cotizacion", WinPopup1)
            TxtMoneda36.Focus()
            Exit Sub
        End If
        If TxtMoneda34.Text.Trim = "" OrElse CDec(TxtMoneda34.Text.Trim) = 0 Then
            Mensaje("Ingrese una cotizacion", WinPopup1)
            TxtMoneda34.Focus()
            Exit Sub
        End If
        ' An empty amount is turned into 0 so the following zero check rejects it with a message.
        If TxtMoneda32.Text = "" Then
            TxtMoneda32.Text = 0
        End If
        If TxtMoneda32.Text = 0 Then
            Mensaje("Ingrese el Importe", WinPopup1)
            TxtMoneda32.Focus()
            Exit Sub
        End If
        If modificarFormaPago = False Then
            ' On an empty table MAX(LIN) is DBNull, whose ToString is empty, and Val gives 0, so
            ' the first line is 1.
            lineaPago = Val(detFormaPago.Compute("MAX(LIN)", "").ToString) + 1
        End If
        ' The editor values are copied into these holders before the type handlers run, because
        ' MakeDataSetFormaPago reads them after the editor is cleared.
        cotizacion1.TextoSQL(CDec(TxtMoneda36.Text))
        cotizacion2.TextoSQL(CDec(TxtMoneda34.Text))
        importeFormaPago.TextoSQL(CDec(TxtMoneda32.Text))
        ' Cheque, card and credit note handlers can set aceptar to False to abort the add. Other
        ' types go straight through.
        aceptar = True
        Select Case TextBox5.Text.Trim
            Case "CHE"
                AgregarCheque()
            Case "TAR"
                AgregarTarjeta()
            Case "NC"
                AgregarNotaCredito()
        End Select
        If Not aceptar Then Exit Sub
        importePago = importeFormaPago.Text
        ' A payment already in the purchase currency (TextBox6) is added as is. Otherwise it is
        ' converted as amount × cotizacion1 ÷ TxtMoneda1. Example: 100 at rate 40 with TxtMoneda1
        ' = 20 gives 200.
        If Moneda = TextBox6.Text Then
            importeIngresado = importeIngresado + importePago
        Else
            aux = CDec(cotizacion1.Text)
            importeAuxiliar = importePago * aux
            aux = CDec(TxtMoneda1.Text)
            ' Rounds to whole units when the purchase currency has DECIMALES = 0, otherwise to
            ' CANDECIMALESIMPORTE places.
            If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo) = 0 Then
                canDecimalesRedondeoFormaPago = 0
            Else
                canDecimalesRedondeoFormaPago = CANDECIMALESIMPORTE
            End If
            importeIngresado = importeIngresado + Math.Round(importeAuxiliar / aux, canDecimalesRedondeoFormaPago)
        End If
        TxtMoneda33.TextoSQL(importeIngresado)

        cmdEliminaFormaPago.Enabled = False
        ' Clearing before MakeDataSetFormaPago is safe because the row is built from the shared
        ' fields, not from the editor boxes.
        limpiarFormaDePago()
        MakeDataSetFormaPago()
        MakeDataStyleFormaPago()
        MostrarDataGridFormaPago()
        CalcularVuelto()
        TextBox5.Focus()
    End Sub
    ''' <summary>
    ''' Rebuilds detFormaPago from the saved payments of purchase TextBox1 and recomputes
    ''' importeIngresado from zero with the same conversion rule as the add path.
    ''' </summary>
    Private Sub CargarFormaPago()
        Dim detallecompras As DataTable
        Dim i As Integer
        detallecompras = sentComprasImportacion.DsRecorrerFormasPago(Val(TextBox1.Text))
        detFormaPago.Rows.Clear()
        limpiarFormaDePago()
        Try
            importeIngresado = 0
            For i = 0 To detallecompras.Rows.Count - 1
                lineaPago = detallecompras.Rows(i)("CODPAGO")
                CodTipoPago = detallecompras.Rows(i)("CODTIPOPAGO")
                TipoPago = detallecompras.Rows(i)("NUMTIPOPAGO")
                codmoneda = detallecompras.Rows(i)("CODMONEDA")
                Moneda = detallecompras.Rows(i)("MONEDA")
                ' Each DB row is pushed through the same shared fields that MakeDataSetFormaPago
                ' reads, so the row is appended from them.
                DecimalMonedaPago()
                cotizacion1.TextoSQL(CDec(detallecompras.Rows(i)("COTIZACION1")))
                cotizacion2.TextoSQL(CDec(detallecompras.Rows(i)("COTIZACION2")))
                importeFormaPago.TextoSQL(CDec(detallecompras.Rows(i)("IMPORTE")))
                importePago = importeFormaPago.Text
                If Moneda = TextBox6.Text Then
                    importeIngresado = importeIngresado + importePago
                Else
                    aux = CDec(cotizacion1.Text)
                    importeAuxiliar = importePago * aux
                    aux = CDec(TxtMoneda1.Text)
                    If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo) = 0 Then
                        canDecimalesRedondeoFormaPago = 0
                    Else
                        canDecimalesRedondeoFormaPago = CANDECIMALESIMPORTE
                    End If
                    importeIngresado = importeIngresado + Math.Round(importeAuxiliar / aux, canDecimalesRedondeoFormaPago)
                End If
                MakeDataSetFormaPago()
                limpiarFormaDePago()
            Next
            ' The total is written only if every row loaded. On an exception the message is shown
            ' and TxtMoneda33 keeps its previous value.
            TxtMoneda33.TextoSQL(importeIngresado)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' The grid style is applied even when loading fails.
            MakeDataStyleFormaPago()

        End Try
    End Sub

    ''' <summary>
    ''' Builds the empty payments table with LIN as key. The rates and amount are stored as strings,
    ''' so every total converts them back with CDec or CDbl.
    ''' </summary>
    Private Sub MakeTableFormaPago()
        detFormaPago = New DataTable("detFormaPago")
        Dim PrimaryKey(1) As DataColumn
        Dim columna As DataColumn
        Dim columna5 As DataColumn
        Dim columna6 As DataColumn
        Dim columna7 As DataColumn
        Dim columna8 As DataColumn
        Dim columna9 As DataColumn
        Dim columna10 As DataColumn
        Dim columna11 As DataColumn

        columna = New DataColumn("LIN", GetType(Long))
        detFormaPago.Columns.Add(columna)
        PrimaryKey(0) = columna
        detFormaPago.PrimaryKey = PrimaryKey
        columna5 = New DataColumn("CODTIPOPAGO", GetType(Long))
        detFormaPago.Columns.Add(columna5)
        columna6 = New DataColumn("NUMTIPOPAGO", GetType(String))
        detFormaPago.Columns.Add(columna6)
        columna7 = New DataColumn("CODMONEDA", GetType(Long))
        detFormaPago.Columns.Add(columna7)
        columna8 = New DataColumn("NUMMONEDA", GetType(String))
        detFormaPago.Columns.Add(columna8)
        columna9 = New DataColumn("COTIZACION1", GetType(String))
        detFormaPago.Columns.Add(columna9)
        columna10 = New DataColumn("COTIZACION2", GetType(String))
        detFormaPago.Columns.Add(columna10)
        columna11 = New DataColumn("IMPORTE", GetType(String))
        detFormaPago.Columns.Add(columna11)

    End Sub

    Private Sub MakeDataStyleFormaPago()
        Dim ts As New DataGridTableStyle
        Dim tscc As DataGridTextBoxColumn
        ' MappingName must equal the DataTable name given in MakeTableFormaPago or the style is
        ' ignored.
        ts.MappingName = "detFormaPago"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False
        tscc = New DataGridTextBoxColumn
        tscc.MappingName = "LIN"
        tscc.HeaderText = "N°"
        ' Width 0 hides the line number. Currency codes and rates also stay in the table but get
        ' no visible column.
        tscc.Width = 0
        ts.GridColumnStyles.Add(tscc)

        tscc = New DataGridTextBoxColumn
        tscc.MappingName = "NUMTIPOPAGO"
        tscc.HeaderText = "Forma de Pago"
        tscc.Width = 200
        ts.GridColumnStyles.Add(tscc)

        tscc = New DataGridTextBoxColumn
        tscc.MappingName = "NUMMONEDA"
        tscc.HeaderText = "Moneda"
        tscc.Width = 200
        ts.GridColumnStyles.Add(tscc)

        tscc = New DataGridTextBoxColumn
        tscc.MappingName = "IMPORTE"
        tscc.HeaderText = "Importe "
        tscc.Width = 200
        tscc.Alignment = HorizontalAlignment.Right

        ts.GridColumnStyles.Add(tscc)
        ts.SelectionBackColor = Color.PaleGreen
        dgFormaPago.ReadOnly = True
        ' Old styles are cleared first because the grid refuses two styles with the same
        ' MappingName.
        dgFormaPago.TableStyles.Clear()
        dgFormaPago.TableStyles.Add(ts)

    End Sub

    ''' <summary>
    ''' In edit mode lineaPago is used as the row position to overwrite, and all four edit flags are
    ''' reset afterwards. Otherwise a new row gets LIN = MAX(LIN) + 1.
    ''' </summary>
    Private Sub MakeDataSetFormaPago()
        If modificarFormaPago = True Then
            detFormaPago.Rows(lineaPago)("CODTIPOPAGO") = CodTipoPago
            detFormaPago.Rows(lineaPago)("NUMTIPOPAGO") = TipoPago
            detFormaPago.Rows(lineaPago)("CODMONEDA") = codmoneda
            detFormaPago.Rows(lineaPago)("NUMMONEDA") = Moneda
            detFormaPago.Rows(lineaPago)("COTIZACION1") = cotizacion1.Text
            detFormaPago.Rows(lineaPago)("COTIZACION2") = cotizacion2.Text
            detFormaPago.Rows(lineaPago)("IMPORTE") = importeFormaPago.Text
            modificarFormaPago = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
        Else
            Dim linea As Integer
            Dim fila As DataRow
            linea = Val(detFormaPago.Compute("MAX(LIN)", "").ToString) + 1
            fila = detFormaPago.NewRow
            ' DataTable column lookup ignores case, so "Lin" reaches the LIN column.
            fila("Lin") = linea
            detFormaPago.Rows.Add(fila)

            fila("CODTIPOPAGO") = CodTipoPago
            fila("NUMTIPOPAGO") = TipoPago
            fila("CODMONEDA") = codmoneda
            fila("NUMMONEDA") = Moneda
            fila("COTIZACION1") = cotizacion1.Text
            fila("COTIZACION2") = cotizacion2.Text
            fila("IMPORTE") = importeFormaPago.Text
        End If

    End Sub

    ''' <summary>
    ''' Linea_6 is 1-based, hence the -1. Only payment type and amount go back into the editor, not
    ''' currency or rates. EstadoDetalle6 = 2 marks the line as being edited.
    ''' </summary>
    Private Sub CargarLineaFormaPago()
        TextBox5.Tag = detFormaPago.Rows(Linea_6 - 1)("CODTIPOPAGO")
        TextBox5.Text = detFormaPago.Rows(Linea_6 - 1)("NUMTIPOPAGO")
        Label60.Text = funcion.Descripcion_Tabla("DESTIPOPAGO", "TIPOPAGO", "NUMTIPOPAGO", detFormaPago.Rows(Linea_6 - 1)("NUMTIPOPAGO").ToString.Trim, EmpCodigo)
        TxtMoneda32.Text = detFormaPago.Rows(Linea_6 - 1)("IMPORTE")
        TextBox5.Focus()
        EstadoDetalle6 = 2
    End Sub
    ''' <summary>
    ''' Removes the payment at position lineaPago after confirmation and lets the type-specific
    ''' handler undo its own data first. It then recomputes importeIngresado over the remaining
    ''' rows. The editor and edit flags are reset whether the user confirms or not.
    ''' </summary>
    Private Sub EliminarDetalleFormaPago()
        Dim suma As Integer
        If lineaPago >= 0 Then
            If MsgBox("¿Está seguro de eliminar esta Forma de Pago?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.Yes Then
                Select Case detFormaPago.Rows(lineaPago)("NUMTIPOPAGO")

                    Case "CHE"
                        EliminaCheque()
                    Case "TAR"
                        EliminaTarjeta()
                    Case "NC"
                        EliminaNotaCredito()
                End Select
                detFormaPago.Rows(lineaPago).Delete()

                importeIngresado = 0
                ' Unlike the add path, there is no same-currency branch here. Every row goes
                ' through amount × COTIZACION1 ÷ TxtMoneda1, rounded by the purchase currency's
                ' decimals.
                For suma = 0 To detFormaPago.Rows.Count - 1
                    cotizacion1.Text = detFormaPago.Rows(suma)("Cotizacion1")
                    importeFormaPago.Text = detFormaPago.Rows(suma)("IMPORTE")
                    If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo) = 0 Then
                        canDecimalesRedondeoFormaPago = 0
                    Else
                        canDecimalesRedondeoFormaPago = CANDECIMALESIMPORTE
                    End If
                    importeIngresado = importeIngresado + Math.Round(CDbl(importeFormaPago.Text) * CDbl(cotizacion1.Text) / CDbl(TxtMoneda1.Text), canDecimalesRedondeoFormaPago)
                    '*** Modificado para que redondee ***
                Next
                TxtMoneda33.Text = importeIngresado
                TxtMoneda33.TextoSQL(TxtMoneda33.Text)
                CalcularVuelto()
            Else
                ' On "No" the grid row is only unselected.
                dgFormaPago.UnSelect(Linea)
            End If
            modificarFormaPago = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
            limpiarFormaDePago()
            LimpiarCheque()
            LimpiarTarjeta()
            LimpiarNotaCredito()
        End If
        MostrarDataGridFormaPago()
        ' The accept button depends on the purchase having item lines (detCompra), not on
        ' remaining payments.
        If detCompra.Rows.Count <> 0 Then
            cmdAceptaFormaPago.Enabled = True
        Else
            cmdAceptaFormaPago.Enabled = False
        End If
        TextBox5.Focus()
        cmdEliminaFormaPago.Enabled = False
    End Sub

    ''' <summary>
    ''' Tags are reset to 0 alongside the text so a stale lookup key does not survive a cleared
    ''' field.
    ''' </summary>
    Private Sub limpiarFormaDePago()

        TextBox5.Tag = 0
        TextBox5.Text = ""
        TextBox24.Tag = 0
        TextBox24.Text = ""
        Label55.Text = ""
        Label60.Text = ""

        TxtMoneda36.Text = ""
        TxtMoneda34.Text = ""
        TxtMoneda32.Text = ""

    End Sub
    Public Sub agregarNuevaFormaPago()
        limpiarFormaDePago()
        TextBox5.Focus()
    End Sub
    ''' <summary>
    ''' Sums IMPORTE as stored, with no currency conversion, and writes the result to the same total
    ''' box as importeIngresado.
    ''' </summary>
    Private Sub MakeTotalesFormaPago()
        Dim i As Integer
        Dim costoCompra As Decimal
        Dim costoTotal As Decimal
        Dim a As Integer
        a = detFormaPago.Rows.Count
        For i = 1 To a

            costoCompra = costoCompra + CDec(detFormaPago.Rows(i - 1)("IMPORTE"))
        Next
        TxtMoneda33.TextoSQL(costoCompra)
    End Sub
    ''' <summary>
    ''' Empties the payments table and unbinds the grid, unlike limpiarFormaDePago which only clears
    ''' the editor.
    ''' </summary>
    Private Sub limpiarDetalleFormaPago()
        TextBox5.Tag = 0
        TextBox5.Text = ""
        Label60.Text = ""
        TxtMoneda32.Text = ""
        detFormaPago.Rows.Clear()
        dgFormaPago.TableStyles.Clear()
        dgFormaPago.DataSource = Nothing
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short
        key = Asc(e.KeyChar)
        ' Enter on an empty payment type jumps to the accept button, ending data entry. Otherwise
        ' focus moves on to currency.
        If key = Keys.Enter Then
            If TextBox5.Text.Trim = "" Then
                btAceptarFp.Focus()
            Else
                TextBox24.Focus()
            End If

        End If
        ' Key 42 is the asterisk. It opens the payment-type search, and e.Handled keeps the
        ' asterisk out of the box.
        If key = 42 Then
            MdBuscador.Buscar_Tabla("TIPOPAGO", "DESTIPOPAGO", "CODTIPOPAGO", "NUMTIPOPAGO", "Buscar Forma de Pago", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 means the search returned nothing, so the current values are kept.
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas.Trim
                TextBox5.Text = Campo_numero_tablas.Trim
                Label60.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' A NUL character is swallowed.
        If key = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter moves on to the amount field. An asterisk opens the currency search and fills code,
    ''' key and description the same way as the payment-type box.
    ''' </summary>
    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short
        key = Asc(e.KeyChar)
        If key = Keys.Enter Then


            TxtMoneda32.Focus()
        End If
        If key = 42 Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox24.Tag = Campo_clave_tablas.Trim
                TextBox24.Text = Campo_numero_tablas.Trim
                Label55.Text = Campo_descripcion_tablas
            End If
            e.Handled = True

        End If
        If key = 0 Then
            e.Handled = True
        End If

    End Sub


End Class
End Namespace
