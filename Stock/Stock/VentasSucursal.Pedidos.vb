' Order handling for the branch sales form: printing an order to the printer set up for this
' machine, previewing a draft invoice, checking the commission percentage, and loading an open
' budget into the sale. CargarPedido runs a search over open budgets that no sale references yet.
' The chosen key then goes first to CargarDatosPedido, which fills the header and sets the form
' fields codremision and listaprecio. Then CargarDetallePedido reads those two fields while it
' pushes each budget line through the entry controls into detVentas, the table bound to dgDetalle.
' The two pending-order routines exchange the customer key and the detPedidoNo table with other
' code on the form.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class VentasSucursal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation, then looks up the PED voucher type and the printer assigned to it for
    ''' this machine, company and branch. It prints only when a printer name was found.
    ''' </summary>
    Private Sub ImprimirPedido()
        Dim formMensaje As New frmMensaje
        formMensaje.lblMensaje.Text = "Desea imprimir el Pedido"
        formMensaje.ShowDialog()
        If formMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then

            'para impresora
            Dim codtipocomp As Long = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PED", EmpCodigo, "")

            ' Cleared first so that a printer name left from an earlier call is never reused.
            nomImpresora = ""
            ' A zero code is treated as meaning no PED voucher type is configured.
            If codtipocomp = 0 Then
                Mensaje("Debe tener el tipo de comprobante PED - PEDIDO asignado a una impresora y para su máquina...")
            Else
                Try
                    ' The lookup is keyed by the machine's IP as well as the voucher type, company
                    ' and branch, so each workstation can have its own printer.
                    dr = sentdetpc.Ultimo(codtipocomp, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        ' If several rows come back, the last row's printer is kept. If none come
                        ' back, nomImpresora stays empty.
                        While dr.Read
                            nomImpresora = dr("impresora")
                        End While
                    Catch ex As Exception
                        Throw
                    Finally
                        ' The reader is closed even when Read throws; errors from Ultimo and from
                        ' reading both reach the outer handler.
                        dr.Close()
                    End Try
                Catch ex As Exception
                    ' Any failure leaves the name empty, so the check below reports a missing
                    ' printer instead of printing.
                    nomImpresora = ""
                    Mensaje(ex.Message)
                End Try
            End If
            ' This message also appears after the PED-not-configured message, because both paths
            ' leave the name empty.
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ImpPedido(nomImpresora)
            End If
        End If
        ' Disposed whether the user answered Yes or not.
        formMensaje.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the order report from the company, the branch and TextBox1.Text, and sends it
    ''' straight to the named printer without a preview. PrintToPrinter(1, False, 0, 0) prints one
    ''' uncollated copy, and a start and end page of 0 means all pages.
    ''' </summary>
    Private Sub ImpPedido(ByVal nomImpresora As String)
        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso")
        Else
            Mensaje("Imprimiendo comprobante")
            reporte = New Reportes.impPedido
            reporte.SetDataSource(informe.ImpPedido(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))
            reporte.PrintOptions.PrinterName = nomImpresora
            reporte.PrintToPrinter(1, False, 0, 0)
            reporte.Close()
            reporte.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' An empty box becomes 0. The two range checks run independently, and each only shows a
    ''' message and returns focus. The typed value is left as it is; for example, with comision "5"
    ''' and an entry of 7, the box keeps 7.
    ''' </summary>
    Private Sub TxtMoneda30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.Validated
        If TxtMoneda30.Text = "" Then
            TxtMoneda30.Text = 0
        End If

        If Val(TxtMoneda30.Text) < 0 Then
            Mensaje("Ingrese un valor correcto")
            TxtMoneda30.Focus()
        End If

        If Val(TxtMoneda30.Text) > Convert.ToDouble(comision) Then
            Mensaje("Este porcentaje no puede superar el máximo permitido")
            TxtMoneda30.Focus()
        End If
    End Sub

    Private Sub cmdImpBorrador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImpBorrador.Click
        ' An empty TextBox1 means the voucher has no saved number yet, and both report builders
        ' need that number.
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        imprimirBorrador()
    End Sub

    ''' <summary>
    ''' Opens the draft invoice in a maximized viewer that does not block the form. The Ver and
    ''' Reporte fields are replaced on every call.
    ''' </summary>
    Private Sub imprimirBorrador()
        Ver = New VerInformes
        Reporte = New Reportes.infFacturaBorrador
        Reporte.SetDataSource(informe.impFacturaBorrador(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = Reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Plain average of Porcencomi over the rows of detVentas, rounded to two decimals. For
    ''' example, rows of 5, 5 and 6 give 16 / 3 = 5.333, stored as 5.33. With no rows the Decimal
    ''' division by zero throws.
    ''' </summary>
    Private Sub CalculaPromedioComision()
        promediocomision = 0
        Dim suma As Decimal = 0
        For i As Integer = 1 To detVentas.Rows.Count

            suma = suma + detVentas.Rows(i - 1).Item("Porcencomi")

        Next
        promediocomision = Math.Round(suma / detVentas.Rows.Count, 2)
    End Sub

    ''' <summary>
    ''' Opens the statement-range dialog with both range ends set to the current customer number.
    ''' Its Validated handlers are called by hand so the customer is resolved before the dialog is
    ''' shown.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim form As New RangoExtractoCuentaParaClientes
        form.TextBox1.Text = TextBox2.Text
        form.TextBox2.Text = TextBox2.Text
        form.TextBox1_Validated(form, Nothing)
        form.TextBoX2_Validated(form, Nothing)
        form.ShowDialog()
        form.Dispose()
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only for controls it is attached to with AddHandler. F9 is
    ''' forwarded to ConsultaPro_Click.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
            ConsultaPro_Click(sender, e)
        End If
    End Sub

    Private Sub CargarPedido()

        ' Reset so that a cancelled search leaves 0, which the check below treats as starting a
        ' new sale.
        Campo_clave_tablas = 0
        ' Lists budgets of this company with ESTADO 0 whose key no VENTAS row uses as CODPEDIDO,
        ' ordered by zone descending and then by date. The trailing -- turns any SQL the search
        ' routine appends after this condition into a comment.
        MdBuscador.Buscar_Tabla("PRESUPUESTOVENTAS P INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE " & _
                     "INNER JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR " & _
                     "INNER JOIN CLIENTES CL ON CL.CODCLIENTE = P.CODCLIENTE " & _
                     "INNER JOIN ZONA Z ON CL.CODZONA = Z.CODZONA ", _
                     "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(P.NUMPRESUPUESTO)", _
                     "P.CODPRESUPUESTO", "P.NUMPRESUPUESTO", "Buscar Presupuesto", _
                     "P.ESTADO = 0 AND P.CODPRESUPUESTO NOT IN(SELECT VE.CODPEDIDO FROM VENTAS VE WHERE VE.CODPEDIDO = P.CODPRESUPUESTO) AND P.CODEMPRESA = " & EmpCodigo & vbCrLf & _
                     " ORDER BY Z.DESZONA DESC, P.FECHAPRESUPUESTO --", "", "", _
                     "RTRIM(V.NUMVENDEDOR) + ' - ' + RTRIM(V.DESVENDEDOR)", "Vendedor", _
                     "RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Cliente", _
                     "P.FECHAPRESUPUESTO", "Fecha", "Z.DESZONA", "Zona", "")

        If Campo_clave_tablas = 0 Then
            DesBloquearDatosDePedido()
            limpiar()
            Nuevo()
            TextBox3.Focus()
        Else
            ' The header must load before the detail, because CargarDetallePedido uses the
            ' codremision and listaprecio values that CargarDatosPedido sets.
            Me.codpresuX = Campo_clave_tablas
            BloquearDatosDePedido()
            CargarDatosPedido(Campo_clave_tablas)
            CargarDetallePedido(Campo_clave_tablas)
            Me.cmdGrabar.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Reads the budget header. If no row comes back, the method returns and leaves the form
    ''' untouched. The Tag of each label or box keeps the internal code, and Text shows the visible
    ''' number or description.
    ''' </summary>
    Private Sub CargarDatosPedido(ByVal codPedido As Long)

        Dim dtrPedido As New DataTable("PEDIDOS")
        dtrPedido = sentVentas.RecorrerDescripcionPedido(codPedido)
        If dtrPedido.Rows.Count = 0 Then Exit Sub
        Dim numPedido As String = dtrPedido.Rows(0).Item("NUMPEDIDO")
        Dim numRemision As String = dtrPedido.Rows(0).Item("NUMREMISION")

        lblPedido.Visible = True
        lblPedido.Text = "PRESUPUESTO " + dtrPedido.Rows(0).Item("NUMTIPOCOMPRO") + " - Nº " + numPedido
        lblPedido.Tag = dtrPedido.Rows(0).Item("CODPEDIDO")

        lblremision.Text = "REMISION  - Nº " & numRemision
        lblremision.Tag = dtrPedido.Rows(0).Item("CODREMISION")
        lblremision.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        lblremision.ForeColor = Color.IndianRed
        lblremision.TextAlign = ContentAlignment.MiddleLeft

        TextBox7.Tag = dtrPedido.Rows(0).Item("CODVENDEDOR")
        TextBox7.Text = dtrPedido.Rows(0).Item("NUMVENDEDOR")
        Label29.Text = dtrPedido.Rows(0).Item("DESVENDEDOR")

        TextBox2.Tag = dtrPedido.Rows(0).Item("CODCLIENTE")
        TextBox2.Text = dtrPedido.Rows(0).Item("NUMCLIENTE")
        Label19.Text = dtrPedido.Rows(0).Item("NOMBRECLIENTE")

        '01/08/2013
        codremision = dtrPedido.Rows(0).Item("CODREMISION")

        ' The price list for later price checks comes from the customer's record, not from the
        ' budget's CODLISTA shown in TextBox21.
        listaprecio = sentFuncion.Validar_Tabla("codlista", "clientes", "codcliente", TextBox2.Tag, EmpCodigo, "")
        TextBox18.Text = dtrPedido.Rows(0).Item("DIRENVIO")

        TextBox6.Tag = dtrPedido.Rows(0).Item("CODMONEDA")
        TextBox6.Text = dtrPedido.Rows(0).Item("NUMMONEDA")
        Label21.Text = dtrPedido.Rows(0).Item("DESMONEDA")
        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.Text = dtrPedido.Rows(0).Item("COTIZACION1")
        TxtMoneda2.Text = dtrPedido.Rows(0).Item("COTIZACION2")
        TextBox21.Tag = dtrPedido.Rows(0).Item("CODLISTA")
        TextBox21.Text = dtrPedido.Rows(0).Item("NUMLISTA")
        Label39.Text = dtrPedido.Rows(0).Item("DESLISTA")
        TxtMoneda7.Text = dtrPedido.Rows(0).Item("TOTALEXENTA")
        TxtMoneda8.Text = dtrPedido.Rows(0).Item("TOTALGRAVADA")
        TxtMoneda10.Text = dtrPedido.Rows(0).Item("TOTALDESCUENTO")
        TxtMoneda11.Text = dtrPedido.Rows(0).Item("TOTALIVA")

        ' After the bindings are cleared, each amount just assigned is fed back through TextoSQL
        ' as a Decimal.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(CDec(TxtMoneda1.Text))
        TxtMoneda2.TextoSQL(CDec(TxtMoneda2.Text))
        TxtMoneda7.TextoSQL(CDec(TxtMoneda7.Text))
        TxtMoneda8.TextoSQL(CDec(TxtMoneda8.Text))
        TxtMoneda10.TextoSQL(CDec(TxtMoneda10.Text))
        TxtMoneda11.TextoSQL(CDec(TxtMoneda11.Text))
    End Sub

    Private Sub CargarDetallePedido(ByVal codPedido As Long)
        Dim x As Integer
        Dim cantidad As Decimal
        Dim precio As Decimal
        Dim stockDisponible As Decimal

        Dim i As Long = 0
        Dim NOI As Long = 0

        Try

            detallePedido = sentVentas.RecorrerDetallePedido(codPedido)
            limpiarDetalle()
            detVentas.Rows.Clear()

            'Recorre el detalle de los pedidos 
            For x = 0 To detallePedido.Rows.Count - 1
                stockDisponible = ValidarCantidad(detallePedido.Rows(x).Item("CODPRODUCTO"), Val(txtNumSucursal.Tag), detallePedido.Rows(x).Item("CANTIDAD"))
                cantidad = CDec(detallePedido.Rows(x).Item("CANTIDAD"))
                Me.pendiente = detallePedido.Rows(x).Item("PENDIENTE")
                If CDec(detallePedido.Rows(x).Item("CANTIDAD")) = CDec(detallePedido.Rows(x).Item("CANTIDADENTREGA")) Then
                    i = i + 1
                Else
                    NOI = NOI + 1
                    Me.todoentregado = False
                End If
                ' When the budget has a remission, stock is checked against PENDIENTE. For
                ' example, CANTIDAD 10, PENDIENTE 6 and stock 7 passes, because 7 is not less than
                ' 6.
                If codremision <> 0 Then
                    cantidad = pendiente
                End If

                If stockDisponible < cantidad Then
                    Dim despro As String = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", detallePedido.Rows(x).Item("CODPRODUCTO"), EmpCodigo)
                    MsgBox("El producto " & despro & " no tiene stock suficiente.")
                Else
                    TxtMoneda3.TextoSQL(CDec(detallePedido.Rows(x).Item("CANTIDAD")))
                    ' From here on, cantidad is the full CANTIDAD read back from TxtMoneda3, and
                    ' the line amounts below use that value.
                    cantidad = TxtMoneda3.Text
                    TextBox9.Text = detallePedido.Rows(x).Item("CODIGOBARRA")
                    TextBox9.Tag = detallePedido.Rows(x).Item("codproducto")
                    TextBox10.Text = detallePedido.Rows(x).Item("DESPRODUCTO")
                    TxtMoneda19.Text = detallePedido.Rows(x).Item("PORCENTAJEIVA")
                    TxtMoneda4.TextoSQL(CDec(detallePedido.Rows(x).Item("PRECIOVENTABRUTO")))
                    precio = TxtMoneda4.Text

                    'cargar el precio actual del producto en la lista de precio
                    SugerirPrecioActual(TextBox9.Tag, listaprecio)

                    'calcular precio final
                    If TextBox11.Text = 1 Then
                        Dim precioFinal, precio1, iva As Decimal
                        precio1 = precioventalistaActual
                        If CALCIVA = 0 Then
                            iva = TxtMoneda19.Text
                        Else
                            iva = TxtMoneda22.Text
                        End If

                        precioFinal = precio1 + (precio1 * iva / 100)
                        'redondear precio
                        precioFinal = sentFuncion.Ajuste(precioFinal, 2)
                        precioFinal = Math.Round(precioFinal, canDecimales)
                        'asignar el precio a la variable global
                        precioventalistaActual = precioFinal

                    End If
                    ' VERIFICAR SI EL PRODUCTO Y EL PRECIO CORRESPONDEN A LA MISMA LISTA DE PRECIO
                    Dim precioM As New TxtMoneda.TxtMoneda
                    precioM.Text = precioventalistaActual
                    precioM.TextoSQL(precioM.Text)
                    ' A price difference only informs the user; the line keeps the budget price.
                    If precio = precioventalistaActual Then

                    Else
                        MsgBox("El Producto " & detallePedido.Rows(x).Item("CODIGOBARRA") & " " & detallePedido.Rows(x).Item("DESPRODUCTO") & vbCrLf & "tiene una variacion en el precio de venta, actualmente es: " & precioM.Text & vbCrLf & "El Producto se incluirá igual en la factura con el precio del presupuesto.", MsgBoxStyle.Information, "Verificación de Stock")
                    End If

                    ' Lines with IVA put the amount in TxtMoneda6 and lines without IVA put it in
                    ' TxtMoneda5, with the other box set to 0. For example, 2 × 50 gives 100.
                    If detallePedido.Rows(x).Item("IVA") > 0 Then
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(cantidad * precio)
                    Else
                        TxtMoneda5.TextoSQL(cantidad * precio)
                        TxtMoneda6.Text = 0
                    End If

                    TextBox10.Tag = detallePedido.Rows(x).Item("CODMONEDA")
                    TxtMoneda18.TextoSQL(CDec(detallePedido.Rows(x).Item("COSTOULTIMO")))
                    TxtMoneda28.TextoSQL(CDec(detallePedido.Rows(x).Item("COSTOPROMEDIO")))
                    TxtMoneda19.TextoSQL(CDec(detallePedido.Rows(x).Item("IVA")))

                    If detallePedido.Rows(x).Item("DESCUENTO") > 0 Then
                        TxtMoneda17.TextoSQL(CDec(detallePedido.Rows(x).Item("DESCUENTO")))
                        TxtMoneda29.TextoSQL(CDec(detallePedido.Rows(x).Item("DESCUENTO")))
                        TxtMoneda21.TextoSQL(CDec(detallePedido.Rows(x).Item("DESCUENTO")))
                    Else
                        TxtMoneda17.TextoSQL(CDec(detallePedido.Rows(x).Item("DESCUENTO")))
                        TxtMoneda29.TextoSQL(CDec(detallePedido.Rows(x).Item("DESCUENTO")))
                        'Descomente el 07/04/09, pues en la modificación se perdía el descuento
                        TxtMoneda21.TextoSQL(CDec(detallePedido.Rows(x).Item("DESCUENTO")))
                    End If

                    TxtMoneda20.TextoSQL(CDec(detallePedido.Rows(x).Item("COHEFICIENTE")))
                    TxtMoneda30.TextoSQL(CDec(detallePedido.Rows(x).Item("PORCENCOMI")))
                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()
                    ' Called only after every entry control holds this line's values, with the
                    ' budget's line number.
                    MakeDataSet(detallePedido.Rows(x).Item("LINEANUMERO"))
                    limpiarDetalle()
                End If
            Next
        Finally
            ' Runs even when loading fails, so the grid is rebound to whatever rows were added.
            ' With no rows, CurrentRowIndex is set to -1.
            MakeDataStyle()
            'CONFIGURACION DE CUADRICULA

            dgDetalle.DataSource = detVentas
            dgDetalle.CurrentRowIndex = detVentas.Rows.Count - 1

        End Try
    End Sub

    ''' <summary>
    ''' Replaces detPedidoNo with the uncovered order lines for the customer in TextBox2.Tag. On
    ''' error it shows the full exception text and keeps the new empty table.
    ''' </summary>
    Public Sub cargardetallePedidoNoCubierto()
        detPedidoNo = New DataTable("detPedidoNo")
        detPedidoNo.Rows.Clear()
        Try
            detPedidoNo = sentVentas2.DsDetallePedidoNoCubierto(TextBox2.Tag, SucCodigo, EmpCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the customer key to the dialog and takes its detPedidoNo after the dialog closes. The
    ''' table is read before Dispose, then handed to CargarDetalleVentaPedidoNoCubierto.
    ''' </summary>
    Private Sub CargarPedidosNOcubiertos()
        Dim form As New frmPedidoNoCubierto
        form.TextBox2.Tag = TextBox2.Tag
        form.ShowDialog()
        detPedidoNo = form.detPedidoNo
        CargarDetalleVentaPedidoNoCubierto()
        form.Dispose()
    End Sub

End Class
End Namespace
