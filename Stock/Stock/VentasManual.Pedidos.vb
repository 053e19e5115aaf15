' Loads a saved order, an unbilled quote or an undelivered order balance into the manual sale
' screen, and also holds helpers for printing a draft invoice, averaging line commissions and
' opening a client's account statement. A search dialog puts the chosen key into
' Campo_clave_tablas. The header loader then fills the header controls, and the detail loader
' passes each source line through the same entry controls (TextBox9, TextBox10, TxtMoneda3..30)
' into MakeDataSet, clearing them with limpiarDetalle between lines. At the end dgDetalle is bound
' to detVentas. The header must be loaded before the detail, because the detail loop reads
' listaprecio and TextBox11, which the header sets.
Imports BD.Registros
Imports System.Data
Imports System.Data.SqlClient
Imports Reportes
Imports MetroFramework
Imports MetroFramework.Drawing
Namespace Stock
Partial Public Class VentasManual
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the draft invoice report for the current company and branch and the document number
    ''' typed in TextBox1, passing canDecimales along, and shows it in a maximized, non-modal viewer
    ''' kept in Principal.Ver. CLng throws if TextBox1 does not hold a whole number.
    ''' </summary>
    Private Sub imprimirBorrador()
        Principal.Ver = New VerInformes
        Principal.reporte = New Reportes.infFacturaBorrador
        Principal.reporte.SetDataSource(Principal.informe.impFacturaBorrador(Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, CLng(TextBox1.Text), canDecimales))
        Principal.Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Principal.Ver.MyCrystalReportViewer1.ReportSource = Principal.reporte
        Principal.Ver.WindowState = FormWindowState.Maximized
        Principal.Ver.Show()
    End Sub
    'SECCION NUEVA
    Private Sub CalculaPromedioComision()
        ' Stores the plain average of the Porcencomi column of detVentas, rounded to 2 places. For
        ' example, rows of 10, 10 and 5 give 25 / 3 = 8.333…, stored as 8.33.
        promediocomision = 0
        Dim SumatoriaComision As Decimal = 0
        Dim iT As Integer
        For iT = 1 To detVentas.Rows.Count
            SumatoriaComision += detVentas.Rows(iT - 1)("Porcencomi")
        Next
        ' With no detail rows, Decimal.Divide raises DivideByZeroException and promediocomision
        ' stays at the 0 set above, so this needs at least one line in detVentas.
        promediocomision = Math.Round(Decimal.Divide(SumatoriaComision, detVentas.Rows.Count), 2)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Opens the account statement range form with the current client number as both the start
        ' and the end of the range, so the statement covers that client only.
        Dim RangoExtr As New RangoExtractoCuentaParaClientes
        RangoExtr.TextBox1.Text = TextBox2.Text
        RangoExtr.TextBox2.Text = TextBox2.Text

        ' Runs the range form's Validated handlers directly, so it resolves both client numbers
        ' before it is shown, and not only when a user leaves those boxes.
        RangoExtr.TextBox1_Validated(RangoExtr, Nothing)
        RangoExtr.TextBoX2_Validated(RangoExtr, Nothing)
        RangoExtr.ShowDialog()
        RangoExtr.Dispose()
    End Sub

    Private Sub Opciones(sender As Object, e As KeyEventArgs)
        ' F9 runs the same action as the ConsultaPro button.
        If e.KeyCode = Keys.F9 Then ConsultaPro_Click(sender, e)
    End Sub


    ' Carga los datos del pedido
    Private Sub CargarPedido()
        ' Reset before the search, so a 0 after it reliably means that the dialog closed without a
        ' choice.
        Campo_clave_tablas = 0
        ' Lists active orders (ESTADO = 1) of the current company that no VENTAS row points to
        ' yet, ordered by zone descending and then by order date. The trailing -- makes SQL treat
        ' as a comment anything appended after this filter text.
        MdBuscador.Buscar_Tabla("PEDIDO P INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE INNER JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR INNER JOIN CLIENTES CL ON CL.CODCLIENTE = P.CODCLIENTE INNER JOIN ZONA Z ON CL.CODZONA = Z.CODZONA ", "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(P.NUMPEDIDO)", "P.CODPEDIDO", "P.NUMPEDIDO", "Buscar Pedido", "P.ESTADO = 1 AND P.CODPEDIDO NOT IN(SELECT VE.CODPEDIDO FROM VENTAS VE WHERE VE.CODPEDIDO = P.CODPEDIDO) AND P.CODEMPRESA = " & Principal.EmpCodigo & vbNewLine & " ORDER BY Z.DESZONA DESC, P.FECHAPEDIDO --", "", "", "RTRIM(V.NUMVENDEDOR) +   ' - ' + RTRIM(V.DESVENDEDOR)", "Vendedor", "RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Cliente", "P.FECHAPEDIDO", "Fecha", "Z.DESZONA", "Zona", "")
        ' Nothing was chosen: unlock the header and reset the screen for a blank sale.
        If Campo_clave_tablas = 0 Then
            DesBloquearDatosDePedido()
            limpiar()
            Nuevo()
            TextBox3.Focus()
        Else
            ' The header fields are locked so the loaded order's client, seller and currency
            ' cannot be edited. The header load runs first because the detail depends on values it
            ' sets.
            BloquearDatosDePedido()
            CargarDatosPedido(Campo_clave_tablas)
            CargarDetallePedido(Campo_clave_tablas)
            cmdGrabar.Focus()
        End If
    End Sub

    ' Carga los datos del presupuesto
    Private Sub CargarPresupuesto()

        ' Lists quotes of the current company that have no sale yet (CODVENTA is null). The left
        ' outer join on ZONA keeps clients with no zone in the list, and the date is shown as
        ' dd/mm/yyyy (style 103).
        MdBuscador.Buscar_Tabla("PRESUPUESTOVENTAS P inner join TIPOCOMPROBANTE TC on TC.CODCOMPROBANTE = P.CODCOMPROBANTE inner join VENDEDOR V on V.CODVENDEDOR = P.CODVENDEDOR inner join CLIENTES CL on CL.CODCLIENTE = P.CODCLIENTE left outer join ZONA Z on CL.CODZONA = Z.CODZONA ", "rtrim(TC.NUMTIPOCOMPRO) + ' - ' + rtrim(P.NUMPRESUPUESTO)", "P.CODPRESUPUESTO", "P.NUMPRESUPUESTO", "Buscar Presupuesto", "P.CODVENTA is null and P.CODEMPRESA = " & Principal.EmpCodigo & vbNewLine &
                    " order by Z.DESZONA desc, P.FECHAPRESUPUESTO --", "", "", "rtrim(V.NUMVENDEDOR) + ' - ' + rtrim(V.DESVENDEDOR)", "Vendedor", "rtrim(CL.APELLIDO) + ' ' + rtrim(CL.NOMBRE)", "Cliente",
                    "convert(varchar(10), P.FECHAPRESUPUESTO, 103)", "Fecha", "Z.DESZONA", "Zona", "")
        ' On cancel, this unlocks the header and starts a new sale.
        If Campo_clave_tablas = 0 Then
            DesBloquearDatosDePedido()
            Nuevo()
        Else
            BloquearDatosDePedido()
            CargarDatosPresupuesto(Campo_clave_tablas)
            CargarDetallePresupuesto(Campo_clave_tablas)
            cmdGrabar.Focus()
        End If
    End Sub

    ' Carga los datos del comprobante del pedido 
    Private Sub CargarDatosPedido(ByVal codPedido As Long)
        Dim dtDatosPedidos As New DataTable("PEDIDOS")
        ' Reads the order header. All values come from the first row only.
        dtDatosPedidos = sentVentas.RecorrerDescripcionPedido(codPedido)
        ' With no header row, the controls keep their earlier contents.
        If dtDatosPedidos.Rows.Count = 0 Then : Exit Sub : End If

        ' cargando datos del comprobante 
        lblPedido.Text = "PEDIDO " + dtDatosPedidos.Rows(0)("NUMTIPOCOMPRO") + " - Nº " + dtDatosPedidos.Rows(0)("NUMPEDIDO")
        ' Each Tag holds the internal key and each Text holds the visible number, which is the
        ' pattern used for the seller, client, condition, currency and list below.
        lblPedido.Tag = dtDatosPedidos.Rows(0)("CODPEDIDO")

        ' cargando datos del vendedor
        TextBox7.Tag = dtDatosPedidos.Rows(0)("CODVENDEDOR")
        TextBox7.Text = dtDatosPedidos.Rows(0)("NUMVENDEDOR")
        Label29.Text = dtDatosPedidos.Rows(0)("DESVENDEDOR")

        ' cargando datos del cliente 
        TextBox2.Tag = dtDatosPedidos.Rows(0)("CODCLIENTE")
        TextBox2.Text = dtDatosPedidos.Rows(0)("NUMCLIENTE")
        Label19.Text = dtDatosPedidos.Rows(0)("NOMBRECLIENTE")
        ' Reads the client's price list into listaprecio, which SugerirPrecioActual later uses for
        ' each line in CargarDetallePedido.
        listaprecio = sentFuncion.Validar_Tabla("codlista", "clientes", "codcliente", TextBox2.Tag, Principal.EmpCodigo)
        ' Calls the client validation logic as if the user had left the client box.
        TextBox2_Validated(Nothing, Nothing)

        ' cargando datos de la condicion de venta 
        TextBox24.Tag = dtDatosPedidos.Rows(0)("CODCONDICION")
        TextBox24.Text = dtDatosPedidos.Rows(0)("NUMCONDICION")
        Label43.Text = dtDatosPedidos.Rows(0)("DESCONDICION")

        ' cargando direccion de entrega 
        TextBox18.Text = dtDatosPedidos.Rows(0)("DIRENVIO")

        ' cargando datos de la moneda
        TextBox6.Tag = dtDatosPedidos.Rows(0)("CODMONEDA")
        TextBox6.Text = dtDatosPedidos.Rows(0)("NUMMONEDA")
        Label21.Text = dtDatosPedidos.Rows(0)("DESMONEDA")
        ' Sets up the currency and exchange-rate decimals before the exchange rates are written to
        ' TxtMoneda1 and TxtMoneda2.
        DecimalMoneda()
        DecimalCotizacion()

        ' cargando datos de las cabeceras de la venta 
        TxtMoneda1.Text = dtDatosPedidos.Rows(0)("COTIZACION1")
        TxtMoneda2.Text = dtDatosPedidos.Rows(0)("COTIZACION2")

        TextBox21.Tag = dtDatosPedidos.Rows(0)("CODLISTA")
        TextBox21.Text = dtDatosPedidos.Rows(0)("NUMLISTA")
        Label39.Text = dtDatosPedidos.Rows(0)("DESLISTA")

        TxtMoneda7.Text = dtDatosPedidos.Rows(0)("TOTALEXENTA")
        TxtMoneda8.Text = dtDatosPedidos.Rows(0)("TOTALGRAVADA")
        TxtMoneda10.Text = dtDatosPedidos.Rows(0)("TOTALDESCUENTO")
        TxtMoneda11.Text = dtDatosPedidos.Rows(0)("TOTALIVA")
        ' The order type goes into TextBox11, and the detail loop adds IVA to the list price when
        ' it equals 1.
        TextBox11.Text = dtDatosPedidos.Rows(0)("TIPOPEDIDO")
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each amount is converted from its display text back to Decimal and passed to TextoSQL,
        ' so the box holds the value in its own format.
        TxtMoneda1.TextoSQL(CDec(TxtMoneda1.Text))
        TxtMoneda2.TextoSQL(CDec(TxtMoneda2.Text))
        TxtMoneda7.TextoSQL(CDec(TxtMoneda7.Text))
        TxtMoneda8.TextoSQL(CDec(TxtMoneda8.Text))
        TxtMoneda10.TextoSQL(CDec(TxtMoneda10.Text))
        TxtMoneda11.TextoSQL(CDec(TxtMoneda11.Text))
    End Sub

    ' Carga los datos del detalle del pedido
    Private Sub CargarDetallePedido(ByVal codPedido As Long)

        Dim i As Integer
        Dim dcantidadpedido As Decimal
        Dim stockComprometido As Decimal

        Try
            ' Each order line is staged in the entry controls and added through MakeDataSet. Lines
            ' without stock are skipped.
            detallePedido = sentVentas.RecorrerDetallePedido(codPedido)
            limpiarDetalle()
            detVentas.Rows.Clear()
            For I = 0 To detallePedido.Rows.Count - 1
                ' ValidarCantidad returns the quantity that can be covered. For example, ordering
                ' 10 and getting 6 bills 6 with a warning, getting 0 skips the line, and getting
                ' 10 or more bills the full 10.
                stockComprometido = ValidarCantidad(detallePedido.Rows(I)("CODPRODUCTO"), Val(txtNumSucursal.Tag), detallePedido.Rows(I)("CANTIDADPEDIDO"))
                If stockComprometido = 0 Then
                    MsgBox("El Producto " & detallePedido.Rows(I)("CODIGOBARRA") & " " & detallePedido.Rows(I)("DESPRODUCTO") & vbNewLine & "no tiene stock para cubrir este pedido." & vbNewLine & "El Producto no se incluirá en la factura.", MsgBoxStyle.Information, "Verificación de Stock")
                Else
                    dcantidadpedido = detallePedido.Rows(I)("CANTIDADPEDIDO")
                    If stockComprometido < dcantidadpedido Then
                        MsgBox("El Producto " & detallePedido.Rows(I)("CODIGOBARRA") & " " & detallePedido.Rows(I)("DESPRODUCTO") & vbNewLine & "no tiene stock suficiente para cubrir este pedido." & vbNewLine & "El Producto se incluirá igual en la factura, pero solo con la cantidad disponible.", MsgBoxStyle.Information, "Verificación de Stock")
                        ' The quantity is read back from TxtMoneda3.Text after formatting, so
                        ' later totals use the rounded quantity shown on screen.
                        TxtMoneda3.TextoSQL(stockComprometido)
                        dcantidadpedido = TxtMoneda3.Text
                    Else
                        TxtMoneda3.TextoSQL(CDec(detallePedido.Rows(I)("CANTIDADPEDIDO")))
                        dcantidadpedido = TxtMoneda3.Text
                    End If

                    TextBox9.Text = detallePedido.Rows(I)("CODIGOBARRA")
                    TextBox9.Tag = detallePedido.Rows(I)("codproducto")
                    TextBox10.Text = detallePedido.Rows(I)("DESPRODUCTO")
                    TxtMoneda19.Text = detallePedido.Rows(I)("PORCENTAJEIVA")

                    Dim precioventalineaAMOSTRAR As Decimal

                    TxtMoneda4.TextoSQL(CDec(detallePedido.Rows(I)("PRECIOVENTABRUTO")))
                    ' The order's gross price is the one billed. The current list price below is
                    ' only used for the warning.
                    precioventalineaAMOSTRAR = CDec(TxtMoneda4.Text)

                    ' Sets precioventalistaActual to the product's current price in the client's
                    ' list.
                    SugerirPrecioActual(TextBox9.Tag, listaprecio)

                    If TextBox11.Text = 1 Then
                        Dim PrecioVentalistaConIva As Decimal = precioventalistaActual
                        Dim PORCENTAJEIVA As Decimal

                        ' The IVA rate comes from the line's PORCENTAJEIVA when Principal.CALCIVA
                        ' is 0, and from TxtMoneda22 otherwise.
                        If Principal.CALCIVA = 0 Then
                            PORCENTAJEIVA = TxtMoneda19.Text
                        Else
                            PORCENTAJEIVA = TxtMoneda22.Text
                        End If

                        ' For example, a list price of 100 at 21% becomes 121, which is then
                        ' adjusted to 2 places and rounded to canDecimales.
                        PrecioVentalistaConIva = precioventalistaActual + ((precioventalistaActual * PORCENTAJEIVA) / 100)
                        PrecioVentalistaConIva = sentFuncion.Ajuste(PrecioVentalistaConIva, 2)
                        PrecioVentalistaConIva = Math.Round(PrecioVentalistaConIva, canDecimales)
                        precioventalistaActual = PrecioVentalistaConIva
                    End If
                    ' A temporary TxtMoneda is used only to format the current price for the
                    ' message text.
                    Dim TXTMON As New TxtMoneda.TxtMoneda
                    TXTMON.Text = precioventalistaActual
                    TXTMON.TextoSQL(TXTMON.Text)

                    If precioventalineaAMOSTRAR <> precioventalistaActual Then
                        MsgBox("El Producto " & detallePedido.Rows(I)("CODIGOBARRA") & " " & detallePedido.Rows(I)("DESPRODUCTO") & vbNewLine &
                                   "tiene una variacion en el precio de venta, actualmente es: " & TXTMON.Text & vbNewLine &
                                   "El Producto se incluirá igual en la factura con el precio del pedido.", MsgBoxStyle.Information, "Verificación de Stock")
                    End If


                    ' A line with positive IVA puts quantity × price in TxtMoneda6 and zeroes
                    ' TxtMoneda5; a line without IVA does the reverse. For example, 6 × 12.50 = 75
                    ' goes into whichever box applies.
                    If detallePedido.Rows(I)("IVA") > 0 Then
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(CDec(dcantidadpedido * precioventalineaAMOSTRAR))
                    Else
                        TxtMoneda5.TextoSQL(CDec(dcantidadpedido * precioventalineaAMOSTRAR))
                        TxtMoneda6.Text = 0
                    End If


                    TextBox10.Tag = detallePedido.Rows(I)("CODMONEDA")

                    TxtMoneda18.TextoSQL(CDec(detallePedido.Rows(I)("COSTOULTIMO")))
                    TxtMoneda28.TextoSQL(CDec(detallePedido.Rows(I)("COSTOPROMEDIO")))

                    ' TxtMoneda19 is overwritten here with the line's IVA value, replacing the
                    ' PORCENTAJEIVA set above.
                    TxtMoneda19.TextoSQL(CDec(detallePedido.Rows(I)("IVA")))
                    TxtMoneda29.TextoSQL(CDec(detallePedido.Rows(I)("DESC")))
                    TxtMoneda21.TextoSQL(CDec(detallePedido.Rows(I)("DESC")))
                    TxtMoneda20.TextoSQL(CDec(detallePedido.Rows(I)("COHEFICIENTE")))
                    TxtMoneda30.TextoSQL(CDec(detallePedido.Rows(I)("PORCENCOMI")))

                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()
                    ' Adds the staged line to detVentas, keeping the order's line number.
                    MakeDataSet(detallePedido.Rows(I)("LINEANUMERO"))
                End If
                ' The entry controls are cleared after every line, skipped ones included, so no
                ' values leak into the next line.
                limpiarDetalle()
            Next
        Finally
            ' This runs even if the loop throws. If no line was added, the whole order is dropped
            ' and the screen is reset for a new sale; otherwise the grid is bound and the last
            ' line is selected.
            If detVentas.Rows.Count = 0 Then
                MsgBox("No se dispone del stock suficiente para cubrir este Pedido", MsgBoxStyle.Critical, "Ventas")
                dgDetalle.DataSource = Nothing
                dgDetalle.TableStyles.Clear()
                DesBloquearDatosDePedido()
                limpiar()
                Nuevo()
                TextBox3.Focus()
            Else
                MakeDataStyle()
                dgDetalle.DataSource = detVentas
                dgDetalle.CurrentRowIndex = detVentas.Rows.Count - 1
            End If
        End Try
    End Sub

    ' Carga los productos del pedido no cubierto del cliente
    Public Sub cargardetallePedidoNoCubierto()

        ' Any load error is shown in a message box, and detPedidoNo is then left as the new empty
        ' table.
        detPedidoNo = New DataTable("detPedidoNo")
        detPedidoNo.Rows.Clear()

        Try
            detPedidoNo = sentVentasAut.DsDetallePedidoNoCubierto(TextBox2.Tag, Principal.SucCodigo, Principal.EmpCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub CargarPedidosNOcubiertos()

        ' The picker form gets the client key, and the rows marked in it decide which pending
        ' lines are billed.
        Dim frmPedNoC As New frmPedidoNoCubierto

        frmPedNoC.TextBox2.Tag = TextBox2.Tag
        frmPedNoC.ShowDialog()

        ' detPedidoNo must be read from the picker before Dispose is called below.
        detPedidoNo = frmPedNoC.detPedidoNo
        CargarDetalleVentaPedidoNoCubierto()

        frmPedNoC.Dispose()

    End Sub

    Public Sub CargarDetalleVentaPedidoNoCubierto()


        Dim precioventa As Decimal
        Dim cantidad As Decimal


        ' The current detail is replaced, not added to.
        limpiarDetalle()
        detVentas.Rows.Clear()

        Try

            For j = 0 To detPedidoNo.Rows.Count - 1

                ' Only rows marked "A" in the picker are billed. Quantities come straight from
                ' CANTIDADPEN, with no stock check here.
                If detPedidoNo.Rows(j)("Estado") = "A" Then


                    TextBox9.Tag = detPedidoNo.Rows(j)("CODPRODUCTO")
                    TextBox9.Text = detPedidoNo.Rows(j)("CODIGOBARRA")
                    TextBox10.Text = detPedidoNo.Rows(j)("DESPRODUCTO")

                    cantidad = detPedidoNo.Rows(j)("CANTIDADPEN")
                    TxtMoneda3.Text = cantidad

                    precioventa = detPedidoNo.Rows(j)("PRECIOVENTABRUTO")
                    TxtMoneda4.Text = precioventa


                    If detPedidoNo.Rows(j)("IVA") > 0 Then
                        TxtMoneda5.Text = 0
                        ' Line totals are rounded to canDecimales with Math.Round's default
                        ' to-even rule. For example, 3 × 1.255 = 3.765 becomes 3.76 with 2
                        ' decimals.
                        TxtMoneda6.Text = Math.Round(cantidad * precioventa, canDecimales)
                    Else

                        Dim CanMonE As Decimal = Math.Round(cantidad * precioventa, canDecimales)

                        TxtMoneda5.Text = CanMonE
                        TxtMoneda6.Text = 0
                    End If

                    TextBox10.Tag = detPedidoNo.Rows(j)("CODMONEDA")

                    TxtMoneda18.Text = detPedidoNo.Rows(j)("COSTOULTIMO")
                    TxtMoneda28.Text = detPedidoNo.Rows(j)("COSTOPROMEDIO")

                    TxtMoneda19.Text = detPedidoNo.Rows(j)("IVA")


                    TxtMoneda29.Text = detPedidoNo.Rows(j)("DESCUENTO")
                    TxtMoneda21.Text = detPedidoNo.Rows(j)("DESCUENTO")


                    TxtMoneda23.Text = TxtMoneda23.Text
                    TxtMoneda20.Text = detPedidoNo.Rows(j)("COHEFICIENTE")
                    TxtMoneda30.Text = detPedidoNo.Rows(j)("PORCENCOMI")


                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()

                    ' Sets precioventalista from the row before MakeDataSet reads it for the line.
                    precioventalista = detPedidoNo.Rows(j)("PRECIOVENTALISTA")

                    ' Lines from pending orders are added with line number 0.
                    MakeDataSet(0)

                    limpiarDetalle()

                End If
            Next
        Finally

            ' The grid style is rebuilt whether or not any line was added. Binding errors are
            ' shown in a message box and not raised.
            MakeDataStyle()

            Try

                If detVentas.Rows.Count <> 0 Then

                    dgDetalle.DataSource = detVentas

                    Dim j As Integer = detVentas.Rows.Count - 1
                    Dim currCell As DataGridCell

                    With Me.dgDetalle
                        ' Selects the first column of the last row so the newest line is visible
                        ' and current.
                        currCell = New DataGridCell(j, 0)
                        .CurrentCell = currCell
                    End With

                Else

                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If

            Catch ex As Exception

                MsgBox(ex.ToString)

            End Try


        End Try
    End Sub
End Class
End Namespace
