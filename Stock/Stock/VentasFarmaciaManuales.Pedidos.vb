' Loads a saved order or an uninvoiced budget into this manual sale form, checks stock line by
' line, and offers draft printing, commission checks and handling of order lines that could not be
' covered. CargarPedido and CargarPresupuesto open a search through MdBuscador.Buscar_Tabla and
' read the chosen key back from the shared field Campo_clave_tablas, where 0 means nothing was
' chosen. The header loader runs before the detail loader because it sets listaprecio and
' TextBox11, which the detail loader reads. Each detail line is staged in the entry controls,
' appended to detVentas through MakeDataSet, and the controls are then cleared for the next line.
Namespace Stock
Partial Public Class VentasFarmaciaManuales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TxtMoneda30 holds a line's commission percentage (filled from PORCENCOMI when order lines
    ''' load). An empty box becomes 0. A negative value, or one above comision, shows a message and
    ''' returns focus to the box. The value is left as typed, and both checks run independently.
    ''' </summary>
    Private Sub TxtMoneda30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.Validated
        If TxtMoneda30.Text = "" Then
            TxtMoneda30.Text = 0
        End If

        If Val(TxtMoneda30.Text) < 0 Then
            Mensaje("Ingrese un valor correcto")
            TxtMoneda30.Focus()
        End If

        If Val(TxtMoneda30.Text) > comision Then
            Mensaje("Este porcentaje no puede superar el máximo permitido")
            TxtMoneda30.Focus()
        End If

    End Sub
    ''' <summary>
    ''' TextBox1 must be non-empty, which the message ties to the voucher having been saved. Its
    ''' text is the key that imprimirBorrador passes to the report query.
    ''' </summary>
    Private Sub cmdImpBorrador_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImpBorrador.Click
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        imprimirBorrador()
    End Sub
    ''' <summary>
    ''' Builds the draft invoice report from informe.impFacturaBorrador using company, branch, the
    ''' voucher key in TextBox1 and canDecimales. It shows the report non-modally in a maximized
    ''' VerInformes, and Ver and reporte are replaced on every print.
    ''' </summary>
    Private Sub imprimirBorrador()
        Ver = New VerInformes
        reporte = New Reportes.infFacturaBorrador
        reporte.SetDataSource(informe.impFacturaBorrador(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Averages Porcencomi over every row of detVentas and rounds the result to 2 decimals. For
    ''' example, rows of 5, 10 and 12 give 27 / 3 = 9.00. detVentas needs at least one row because
    ''' the sum is divided by the row count.
    ''' </summary>
    Private Sub CalculaPromedioComision()
        promediocomision = 0
        Dim reg As Decimal = 0
        Dim x As Integer
        ' The loop counts from 1 and reads index x - 1, so it covers rows 0 to Count - 1.
        For x = 1 To detVentas.Rows.Count
            reg += detVentas.Rows(x - 1)("Porcencomi")
        Next
        promediocomision = Math.Round(reg / detVentas.Rows.Count, 2)
    End Sub
    ''' <summary>
    ''' Both range boxes get the current client number, so the statement range covers only that
    ''' client. The other form's Validated handlers are called directly with Nothing arguments so
    ''' their lookups run before the dialog is shown. The dialog is disposed after it closes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim frm As New RangoExtractoCuentaParaClientes
        frm.TextBox1.Text = TextBox2.Text
        frm.TextBox2.Text = TextBox2.Text
        Dim y As System.EventArgs = Nothing
        frm.TextBox1_Validated(frm, y)
        frm.TextBoX2_Validated(frm, y)
        frm.ShowDialog()
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only where it is attached with AddHandler. F9 forwards to
    ''' the product query button.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
            ConsultaPro_Click(sender, e)
        End If
    End Sub

    Private Sub CargarPedido()
        ' Reset so that a cancelled search is seen as 0 when the key is read after Buscar_Tabla
        ' returns.
        Campo_clave_tablas = 0

        ' Lists only orders with ESTADO = 1 that no VENTAS row references yet, for the current
        ' company, ordered by zone descending and then order date. The trailing -- makes SQL
        ' ignore any text placed after it on that line. The inner join on ZONA leaves out clients
        ' without a zone.
        MdBuscador.Buscar_Tabla("PEDIDO P INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE " & _
                     "INNER JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR " & _
                     "INNER JOIN CLIENTES CL ON CL.CODCLIENTE = P.CODCLIENTE " & _
                     "INNER JOIN ZONA Z ON CL.CODZONA = Z.CODZONA ", "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(P.NUMPEDIDO)", "P.CODPEDIDO", "P.NUMPEDIDO", "Buscar Pedido", "P.ESTADO = 1 AND P.CODPEDIDO NOT IN(SELECT VE.CODPEDIDO FROM VENTAS VE WHERE VE.CODPEDIDO = P.CODPEDIDO) AND P.CODEMPRESA = " & EmpCodigo & vbCrLf & _
                     " ORDER BY Z.DESZONA DESC, P.FECHAPEDIDO --", "", "", "RTRIM(V.NUMVENDEDOR) +  " & _
                     " ' - ' + RTRIM(V.DESVENDEDOR)", "Vendedor", "RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Cliente", "P.FECHAPEDIDO", "Fecha", "Z.DESZONA", "Zona", "")

        ' If no order was chosen, the form is unlocked and reset for a new sale. Otherwise the
        ' header fields are locked and the header is loaded before the detail, because the detail
        ' uses listaprecio and TextBox11 that the header sets.
        If Campo_clave_tablas = 0 Then
            DesBloquearDatosDePedido()
            limpiar()
            Nuevo()
            TextBox3.Focus()
        Else
            BloquearDatosDePedido()
            CargarDatosPedido(Campo_clave_tablas)


            CargarDetallePedido(Campo_clave_tablas)
            cmdGrabar.Focus()
        End If
    End Sub
    Private Sub CargarPresupuesto()
        ' Lists only budgets with no CODVENTA yet. The left outer join keeps clients without a
        ' zone, and style 103 shows the date as dd/mm/yyyy.
        MdBuscador.Buscar_Tabla("PRESUPUESTOVENTAS P inner join TIPOCOMPROBANTE TC on TC.CODCOMPROBANTE = P.CODCOMPROBANTE inner join VENDEDOR V on V.CODVENDEDOR = P.CODVENDEDOR inner join CLIENTES CL on CL.CODCLIENTE = P.CODCLIENTE left outer join ZONA Z on CL.CODZONA = Z.CODZONA ", "rtrim(TC.NUMTIPOCOMPRO) + ' - ' + rtrim(P.NUMPRESUPUESTO)", "P.CODPRESUPUESTO", "P.NUMPRESUPUESTO", "Buscar Presupuesto", "P.CODVENTA is null and P.CODEMPRESA = " & EmpCodigo & vbCrLf & _
                      " order by Z.DESZONA desc, P.FECHAPRESUPUESTO --", "", "", "rtrim(V.NUMVENDEDOR) + " & _
                        "' - ' + rtrim(V.DESVENDEDOR)", "Vendedor", "rtrim(CL.APELLIDO) + ' ' + rtrim(CL.NOMBRE)", "Cliente", "convert(varchar(10), P.FECHAPRESUPUESTO, 103)", "Fecha", "Z.DESZONA", "Zona", "")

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

    ''' <summary>
    ''' Copies the first row of the order header into the form and leaves the form untouched if the
    ''' query returns no rows. lblPedido.Tag keeps the order key.
    ''' </summary>
    Private Sub CargarDatosPedido(ByVal codPedido As Long)
        Dim dtcabezera As New DataTable("PEDIDOS")
        dtcabezera = sentVentas.RecorrerDescripcionPedido(codPedido)
        If dtcabezera.Rows.Count = 0 Then
            Exit Sub
        End If

        '**********************************< Cabecera de la venta >**********************************
        lblPedido.Text = "PEDIDO " + dtcabezera.Rows(0).Item("NUMTIPOCOMPRO") + " - Nº " + dtcabezera.Rows(0).Item("NUMPEDIDO")
        lblPedido.Tag = dtcabezera.Rows(0).Item("CODPEDIDO")

        TextBox7.Tag = dtcabezera.Rows(0).Item("CODVENDEDOR")
        TextBox7.Text = dtcabezera.Rows(0).Item("NUMVENDEDOR")
        Label29.Text = dtcabezera.Rows(0).Item("DESVENDEDOR")

        TextBox2.Tag = dtcabezera.Rows(0).Item("CODCLIENTE")
        TextBox2.Text = dtcabezera.Rows(0).Item("NUMCLIENTE")
        Label19.Text = dtcabezera.Rows(0).Item("NOMBRECLIENTE")
        ' The client's price list is stored in listaprecio, which SugerirPrecioActual uses for
        ' every detail line.
        listaprecio = sentFuncion.Validar_Tabla("codlista", "clientes", "codcliente", TextBox2.Tag, EmpCodigo)
        ' Run with Nothing arguments to refresh the client-dependent data after the client key is
        ' set in code.
        TextBox2_Validated(Nothing, Nothing)

        TextBox24.Tag = dtcabezera.Rows(0).Item("CODCONDICION")
        TextBox24.Text = dtcabezera.Rows(0).Item("NUMCONDICION")
        Label43.Text = dtcabezera.Rows(0).Item("DESCONDICION")

        TextBox18.Text = dtcabezera.Rows(0).Item("DIRENVIO")

        TextBox6.Tag = dtcabezera.Rows(0).Item("CODMONEDA")
        TextBox6.Text = dtcabezera.Rows(0).Item("NUMMONEDA")
        Label21.Text = dtcabezera.Rows(0).Item("DESMONEDA")

        ' These run after the currency is set and before the exchange rates are written.
        DecimalMoneda()
        DecimalCotizacion()

        TxtMoneda1.Text = dtcabezera.Rows(0).Item("COTIZACION1")
        TxtMoneda2.Text = dtcabezera.Rows(0).Item("COTIZACION2")

        TextBox21.Tag = dtcabezera.Rows(0).Item("CODLISTA")
        TextBox21.Text = dtcabezera.Rows(0).Item("NUMLISTA")
        Label39.Text = dtcabezera.Rows(0).Item("DESLISTA")

        TxtMoneda7.Text = dtcabezera.Rows(0).Item("TOTALEXENTA")
        TxtMoneda8.Text = dtcabezera.Rows(0).Item("TOTALGRAVADA")
        TxtMoneda10.Text = dtcabezera.Rows(0).Item("TOTALDESCUENTO")
        TxtMoneda11.Text = dtcabezera.Rows(0).Item("TOTALIVA")

        ' TIPOPEDIDO is tested against 1 in CargarDetallePedido to decide whether IVA is added to
        ' the current list price.
        TextBox11.Text = dtcabezera.Rows(0).Item("TIPOPEDIDO")

        ' Bindings are cleared first, then each loaded amount is applied again through TextoSQL as
        ' a Decimal.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(CDec(TxtMoneda1.Text))
        TxtMoneda2.TextoSQL(CDec(TxtMoneda2.Text))

        TxtMoneda7.TextoSQL(CDec(TxtMoneda7.Text))
        TxtMoneda8.TextoSQL(CDec(TxtMoneda8.Text))
        TxtMoneda10.TextoSQL(CDec(TxtMoneda10.Text))
        TxtMoneda11.TextoSQL(CDec(TxtMoneda11.Text))

    End Sub
    ''' <summary>
    ''' For each order line, ValidarCantidad returns the quantity available at the branch in
    ''' txtNumSucursal.Tag. A line with 0 available is skipped with a notice. If less is available
    ''' than was ordered, only the available amount is used: ordered 10 with 4 in stock gives canVec
    ''' = 4.
    ''' </summary>
    Private Sub CargarDetallePedido(ByVal codPedido As Long)
        Try
            detallePedido = sentVentas.RecorrerDetallePedido(codPedido)
            limpiarDetalle()
            detVentas.Rows.Clear()

            Dim canPed As Decimal
            Dim canVec As Decimal
            Dim sock As Decimal
            For registro As Integer = 0 To detallePedido.Rows.Count - 1
                sock = ValidarCantidad(detallePedido.Rows(registro).Item("CODPRODUCTO"), Val(txtNumSucursal.Tag), detallePedido.Rows(registro).Item("CANTIDADPEDIDO"))
                If sock = 0 Then
                    MsgBox("El Producto " & detallePedido.Rows(registro).Item("CODIGOBARRA") & " " & detallePedido.Rows(registro).Item("DESPRODUCTO") & vbCrLf & "no tiene stock para cubrir este pedido." & vbCrLf & "El Producto no se incluirá en la factura.", MsgBoxStyle.Information, "Verificación de Stock")
                Else
                    canPed = detallePedido.Rows(registro).Item("CANTIDADPEDIDO")
                    If sock < canPed Then
                        MsgBox("El Producto " & detallePedido.Rows(registro).Item("CODIGOBARRA") & " " & detallePedido.Rows(registro).Item("DESPRODUCTO") & vbCrLf & "no tiene stock suficiente para cubrir este pedido." & vbCrLf & "El Producto se incluirá igual en la factura, pero solo con la cantidad disponible.", MsgBoxStyle.Information, "Verificación de Stock")
                        TxtMoneda3.TextoSQL(sock)
                        canVec = CDec(TxtMoneda3.Text)
                    Else
                        TxtMoneda3.TextoSQL(CDec(detallePedido.Rows(registro).Item("CANTIDADPEDIDO")))
                        canVec = CDec(TxtMoneda3.Text)
                    End If

                    TextBox9.Text = detallePedido.Rows(registro).Item("CODIGOBARRA")
                    TextBox9.Tag = detallePedido.Rows(registro).Item("codproducto")
                    TextBox10.Text = detallePedido.Rows(registro).Item("DESPRODUCTO")
                    TxtMoneda19.Text = detallePedido.Rows(registro).Item("PORCENTAJEIVA")

                    TxtMoneda4.TextoSQL(CDec(detallePedido.Rows(registro).Item("PRECIOVENTABRUTO")))
                    Dim precioventa As Decimal = CDec(TxtMoneda4.Text)
                    SugerirPrecioActual(TextBox9.Tag, listaprecio)

                    ' When TIPOPEDIDO is 1, IVA is added to the current list price. The rate comes
                    ' from TxtMoneda19 when CALCIVA = 0 and from TxtMoneda22 otherwise. The result
                    ' is adjusted to 2 places and then rounded to canDecimales, so 100 at 21
                    ' becomes 121.
                    If TextBox11.Text = 1 Then
                        Dim preciofinal As Decimal
                        Dim preciopromedio As Decimal = precioventalistaActual
                        Dim iva As Decimal
                        If CALCIVA = 0 Then
                            iva = TxtMoneda19.Text
                        Else
                            iva = TxtMoneda22.Text
                        End If

                        preciofinal = preciopromedio + (preciopromedio * iva) / 100
                        preciofinal = sentFuncion.Ajuste(preciofinal, 2)
                        preciofinal = Math.Round(preciofinal, canDecimales)
                        precioventalistaActual = preciofinal
                    End If
                    ' A throwaway TxtMoneda formats the current price for the message only. The
                    ' line still uses precioventa, the price from the order.
                    Dim T As New TxtMoneda.TxtMoneda
                    T.Text = precioventalistaActual
                    T.TextoSQL(T.Text)

                    If precioventa <> precioventalistaActual Then
                        MsgBox("El Producto " & detallePedido.Rows(registro).Item("CODIGOBARRA") & " " & detallePedido.Rows(registro).Item("DESPRODUCTO") & vbCrLf & "tiene una variacion en el precio de venta, actualmente es: " & T.Text & vbCrLf & "El Producto se incluirá igual en la factura con el precio del pedido.", MsgBoxStyle.Information, "Verificación de Stock")

                    End If


                    ' The line amount canVec × precioventa (for example 4 × 25.50 = 102.00) goes
                    ' to TxtMoneda6 when the line's IVA is above 0, and to TxtMoneda5 otherwise.
                    ' The other box is set to 0.
                    If detallePedido.Rows(registro).Item("IVA") > 0 Then
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(canVec * precioventa)
                    Else
                        TxtMoneda5.TextoSQL(canVec * precioventa)
                        TxtMoneda6.Text = 0
                    End If
                    TextBox10.Tag = detallePedido.Rows(registro).Item("CODMONEDA")
                    TxtMoneda18.TextoSQL(CDec(detallePedido.Rows(registro).Item("COSTOULTIMO")))
                    TxtMoneda28.TextoSQL(CDec(detallePedido.Rows(registro).Item("COSTOPROMEDIO")))
                    ' This overwrites the PORCENTAJEIVA value written to TxtMoneda19 earlier,
                    ' after the price check has already used it.
                    TxtMoneda19.TextoSQL(CDec(detallePedido.Rows(registro).Item("IVA")))
                    ' The same DESC value is written to both TxtMoneda29 and TxtMoneda21.
                    TxtMoneda29.TextoSQL(CDec(detallePedido.Rows(registro).Item("DESC")))
                    TxtMoneda21.TextoSQL(CDec(detallePedido.Rows(registro).Item("DESC")))

                    TxtMoneda20.TextoSQL(CDec(detallePedido.Rows(registro).Item("COHEFICIENTE")))

                    TxtMoneda30.TextoSQL(CDec(detallePedido.Rows(registro).Item("PORCENCOMI")))


                    ' Runs after the product currency is stored in TextBox10.Tag and before
                    ' MakeDataSet appends the staged line with its order line number.
                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()
                    MakeDataSet(detallePedido.Rows(registro).Item("LINEANUMERO"))
                End If

                limpiarDetalle()
            Next

        Finally
            ' Runs even if a line throws, and with no Catch the exception still propagates
            ' afterwards. If no line was appended, the grid is unbound and the whole form is
            ' reset. Otherwise the grid is styled, bound and positioned on the last row.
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
    Public Sub cargardetallePedidoNoCubierto()
        detPedidoNo = New DataTable("detPedidoNo")
        detPedidoNo.Rows.Clear()
        '********< Puede haber casos de pedidos que no se cargaron todos los productos, por falta de stock >********
        '********< Estos productos se guardaran en la tabla tempPedidoNOCubierto y luego crearan su           >********
        '********< propio pedido restante con los productos que no hay en stock, puede darse el caso de           >********
        '********< no cubrir todo el pedido, con lo que tendra un pedido padre y un pedido hijo.             >********
        Try
            ' On an exception the full text is shown and detPedidoNo keeps the empty table created
            ' above.
            detPedidoNo = sentVentasAut.DsDetallePedidoNoCubierto(TextBox2.Tag, SucCodigo, EmpCodigo)

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the uncovered-orders dialog modally for the current client key. The dialog's
    ''' detPedidoNo table is then taken and loaded into the sale before the dialog is disposed.
    ''' </summary>
    Private Sub CargarPedidosNOcubiertos()
        Dim frm As New frmPedidoNoCubierto
        frm.TextBox2.Tag = TextBox2.Tag
        frm.ShowDialog()
        detPedidoNo = frm.detPedidoNo
        CargarDetalleVentaPedidoNoCubierto()
        frm.Dispose()
    End Sub

End Class
End Namespace
