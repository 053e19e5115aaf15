' Lets an invoice be built from a pending order, and prints the order or a draft invoice for a
' saved voucher. Printing works only once TextBox1 is filled, because both report queries are
' keyed by its text. Loading an order fills the header controls first, then puts each order line
' through the detail entry controls into the detVentas table bound to dgDetalle. The fields
' reporte, nomImpresora, listaprecio, precioventalistaActual and Campo_clave_tablas are shared
' between these steps. Also here are the commission-percentage check, the commission average, an
' F9 shortcut and an account-statement button for the current client.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form


#Region "Imprimir Remisión"

    ''' <summary>
    ''' The order report is queried by TextBox1's text, so an empty box stops the print before any
    ''' confirmation is asked.
    ''' </summary>
    Private Sub cmdPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPedido.Click
        'Cargar Detalle
        'Para que el usuario puede imprimir la Remisión el comprobante debe estar grabado
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            ImprimirPedido()
        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then finds the PED voucher type for the company (0 means none) and
    ''' reads the printer assigned to that type for this machine's IP, company and branch. Any
    ''' failure leaves the printer name empty, so the final check skips printing.
    ''' </summary>
    Private Sub ImprimirPedido()
        Dim frmMsg As New frmMensaje
        frmMsg.lblMensaje.Text = "Desea imprimir el Pedido"
        frmMsg.ShowDialog()

        If frmMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
            Dim codigocomprobante As Long
            ' Reset here so a printer name left over from an earlier call is never reused.
            nomImpresora = ""

            ' Verificar Comprobante 
            codigocomprobante = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PED", EmpCodigo)
            If codigocomprobante = 0 Then
                Mensaje("Debe tener el tipo de comprobante PED - PEDIDO asignado a una impresora y para su máquina...")
            Else
                Try
                    'Actualizador
                    ':Recuperamos el Ultimo Codigo de comprobante
                    dr = sentdetpc.Ultimo(codigocomprobante, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        ' If several rows come back, the last printer read is kept. If none come
                        ' back, the name stays empty.
                        While dr.Read()
                            'Actualizamos el Numero del Comprobante
                            nomImpresora = dr("impresora")
                        End While
                    Finally
                        ': cerramos la conexion
                        dr.Close()
                    End Try

                Catch ex As Exception
                    nomImpresora = ""
                    Mensaje(ex.Message)
                End Try
            End If

            ' Both a missing PED voucher type and a missing printer row end here with the same
            ' message.
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ImpPedido(nomImpresora)
            End If
        End If


        ' The dialog is disposed only after its DialogResult has been read above.
        frmMsg.Dispose()
    End Sub

    ''' <summary>
    ''' Checks the printer name again, builds the order report from informe.ImpPedido for the
    ''' voucher in TextBox1, and sends it straight to the named printer. PrintToPrinter(1, False, 0,
    ''' 0) prints one uncollated copy, and a 0 to 0 page range means all pages. The report is closed
    ''' and disposed afterwards.
    ''' </summary>
    Private Sub ImpPedido(ByVal nomImpresora As String)
        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso")
            Exit Sub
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

#End Region

    Private Sub TxtMoneda30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.Validated
        ' An empty box is turned into 0 so the Val comparisons below work on a number.
        If TxtMoneda30.Text = "" Then
            TxtMoneda30.Text = 0
        End If
        ' The value is not reset after a failed check; the box only gets the focus back.
        If Val(TxtMoneda30.Text) < 0 Then
            Mensaje("Ingrese un valor correcto")
            TxtMoneda30.Focus()
        End If
        ' comision is the upper bound. Example: with comision 5, entering 7 shows the message and
        ' keeps the focus here.
        If Val(TxtMoneda30.Text) > comision Then
            Mensaje("Este porcentaje no puede superar el máximo permitido")
            TxtMoneda30.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same guard as the order print, because the draft query also uses TextBox1.
    ''' </summary>
    Private Sub cmdImpBorrador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImpBorrador.Click
        'Cargar Detalle
        'Para que el usuario puede imprimir la Remisión el comprobante debe estar grabado
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            imprimirBorrador()
        End If

    End Sub

    ''' <summary>
    ''' Unlike the order print, there is no printer lookup: the draft opens non-modally in a
    ''' maximized viewer with the group tree hidden. It reuses the shared reporte field.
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
    ''' Averages Porcencomi over every detail row. Example: rows 2, 4 and 6 give 12 / 3 = 4. With no
    ''' rows, promediocomision stays 0, which avoids a division by zero.
    ''' </summary>
    Private Sub CalculaPromedioComision()
        promediocomision = 0
        Dim acumulacomision As Decimal = 0
        Dim i As Integer
        ' The loop is 1-based, so rows are read with i - 1.
        For i = 1 To detVentas.Rows.Count
            acumulacomision = acumulacomision + detVentas.Rows(i - 1).Item("Porcencomi")
        Next i
        If detVentas.Rows.Count > 0 Then
            promediocomision = acumulacomision / detVentas.Rows.Count
        End If
    End Sub

    ''' <summary>
    ''' Opens the account-statement range form with the same client in both bounds, so the range
    ''' covers just that client. The form is modal and disposed on close.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim saldocigcomi As New RangoExtractoCuentaParaClientes
        saldocigcomi.TextBox1.Text = txtCliente.Text
        saldocigcomi.TextBox2.Text = txtCliente.Text

        ' e1 is never assigned, so the two Validated handlers below receive Nothing as their
        ' EventArgs.
        Dim e1 As EventArgs
        saldocigcomi.TextBox1_Validated(saldocigcomi, e1)
        saldocigcomi.TextBoX2_Validated(saldocigcomi, e1)
        saldocigcomi.ShowDialog()
        saldocigcomi.Dispose()
    End Sub

    Private Sub Opciones(sender As Object, e As KeyEventArgs)
        ' F9 forwards to ConsultaPro_Click, passing the KeyEventArgs as its EventArgs.
        If e.KeyCode = Keys.F9 Then
            ConsultaPro_Click(sender, e)
        End If
    End Sub

#Region "Carga Pedido"
    Private Sub CargarPedido()
        ' Reset first so that a search closed without a choice leaves 0 and is seen as a cancel.
        Campo_clave_tablas = 0
        ' The search lists only orders with ESTADO = 1 that no VENTAS row references yet, so an
        ' order already invoiced cannot be picked again.
        MdBuscador.Buscar_Tabla("PEDIDO P INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE INNER JOIN " & _
                     "VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR INNER JOIN CLIENTES CL ON CL.CODCLIENTE = P.CODCLIENTE",
                     "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(P.NUMPEDIDO)", "P.CODPEDIDO", "P.NUMPEDIDO", "Buscar Pedido",
                     "P.ESTADO = 1 AND P.CODPEDIDO NOT IN(SELECT VE.CODPEDIDO FROM VENTAS VE WHERE VE.CODPEDIDO = P.CODPEDIDO) AND P.CODEMPRESA = ",
                     "", "", "RTRIM(V.NUMVENDEDOR) + ' - ' + RTRIM(V.DESVENDEDOR)", "Vendedor",
                     "RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Cliente", "P.FECHAPEDIDO", "Fecha", "", "", "")

        ' With no selection the form is unlocked and restarted as a new invoice. Otherwise the
        ' header must load before the detail, because the detail step reads TextBox11 (TIPOPEDIDO)
        ' and listaprecio, which CargarDatosPedido sets.
        If Campo_clave_tablas = 0 Then
            DesBloquearDatosDePedido()
            limpiar()
            Nuevo()
            txtTipoComprobante.Focus()
        Else
            BloquearDatosDePedido()
            CargarDatosPedido(Campo_clave_tablas)
            CargarDetallePedido(Campo_clave_tablas)
            cmdGrabar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Copies the first row of the order description into the header controls. If the order returns
    ''' no row, it exits without touching the form.
    ''' </summary>
    Private Sub CargarDatosPedido(ByVal codPedido As Long)
        Dim Pedido As New DataTable("PEDIDOS")
        Pedido = sentVentas.RecorrerDescripcionPedido(codPedido)
        If Pedido.Rows.Count = 0 Then Exit Sub

        lblPedido.Text = "PEDIDO " + Pedido.Rows(0).Item("NUMTIPOCOMPRO") + " - Nº " + Pedido.Rows(0).Item("NUMPEDIDO")
        lblPedido.Tag = Pedido.Rows(0).Item("CODPEDIDO")

        'VENDEDOR
        TextBox7.Tag = Pedido.Rows(0).Item("CODVENDEDOR")
        TextBox7.Text = Pedido.Rows(0).Item("NUMVENDEDOR")
        Label29.Text = Pedido.Rows(0).Item("DESVENDEDOR")

        'CLIENTE
        txtCliente.Tag = Pedido.Rows(0).Item("CODCLIENTE")
        txtCliente.Text = Pedido.Rows(0).Item("NUMCLIENTE")
        Label19.Text = Pedido.Rows(0).Item("NOMBRECLIENTE")

        ' listaprecio is the client's own price list, not the order's CODLISTA shown in TextBox21.
        ' SugerirPrecioActual uses it later to look up current prices.
        listaprecio = sentFuncion.Validar_Tabla("codlista", "clientes", "codcliente", txtCliente.Tag, EmpCodigo)
        ' Called directly with Nothing arguments to run the same refresh that follows editing that
        ' box.
        TextBox2_Validated(Nothing, Nothing)
        'CONDICION
        TextBox24.Tag = Pedido.Rows(0).Item("CODCONDICION")   'Condicion de Venta
        TextBox24.Text = Pedido.Rows(0).Item("NUMCONDICION")
        Label43.Text = Pedido.Rows(0).Item("DESCONDICION")

        'DIRECCION
        TextBox18.Text = Pedido.Rows(0).Item("DIRENVIO")

        'MONEDA
        TextBox6.Tag = Pedido.Rows(0).Item("CODMONEDA")
        TextBox6.Text = Pedido.Rows(0).Item("NUMMONEDA")
        Label21.Text = Pedido.Rows(0).Item("DESMONEDA")
        'VERIFICAR COTIZACIONES
        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.Text = Pedido.Rows(0).Item("COTIZACION1")
        TxtMoneda2.Text = Pedido.Rows(0).Item("COTIZACION2")

        TextBox21.Tag = Pedido.Rows(0).Item("CODLISTA")
        TextBox21.Text = Pedido.Rows(0).Item("NUMLISTA")
        Label39.Text = Pedido.Rows(0).Item("DESLISTA")

        'Cargar Totales
        TxtMoneda7.Text = Pedido.Rows(0).Item("TOTALEXENTA")
        TxtMoneda8.Text = Pedido.Rows(0).Item("TOTALGRAVADA")
        TxtMoneda10.Text = Pedido.Rows(0).Item("TOTALDESCUENTO")
        TxtMoneda11.Text = Pedido.Rows(0).Item("TOTALIVA")

        TextBox11.Text = Pedido.Rows(0).Item("TIPOPEDIDO")

        'PONER EN SQL
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(CType(TxtMoneda1.Text, Decimal))
        TxtMoneda2.TextoSQL(CType(TxtMoneda2.Text, Decimal))
        TxtMoneda7.TextoSQL(CType(TxtMoneda7.Text, Decimal))
        TxtMoneda8.TextoSQL(CType(TxtMoneda8.Text, Decimal))
        TxtMoneda10.TextoSQL(CType(TxtMoneda10.Text, Decimal))
        TxtMoneda11.TextoSQL(CType(TxtMoneda11.Text, Decimal))
    End Sub

    ''' <summary>
    ''' Rebuilds detVentas from the order lines. Each line is checked against stock in the branch
    ''' given by txtNumSucursal.Tag and is either skipped or has its quantity capped. It is then
    ''' staged in the detail entry controls and added by MakeDataSet. The Finally block always
    ''' rebinds the grid or resets the form, even after an exception.
    ''' </summary>
    Private Sub CargarDetallePedido(ByVal codPedido As Long)
        Try

            Dim detPedido As DataTable = sentVentas.RecorrerDetallePedido(codPedido)

            'Agregamos los datos al Grid
            limpiarDetalle()
            detVentas.Rows.Clear()

            Dim i As Integer
            Dim CantidadEnStock As Decimal
            Dim Cantidad As Decimal
            Dim PrecioVentaBruto As Decimal
            For i = 0 To detPedido.Rows.Count - 1
                'Verificar si tiene Stock
                CantidadEnStock = ValidarCantidad(detPedido.Rows(i).Item("CODPRODUCTO"), Val(txtNumSucursal.Tag), detPedido.Rows(i).Item("CANTIDADPEDIDO"))
                ' With no stock the line is left out; the only sign of it is the message.
                If CantidadEnStock = 0 Then
                    MsgBox("El Producto " & detPedido.Rows(i).Item("CODIGOBARRA") & " " & detPedido.Rows(i).Item("DESPRODUCTO") & vbNewLine & "no tiene stock para cubrir este pedido." & vbNewLine & _
                           "El Producto no se incluirá en la factura.", MsgBoxStyle.Information, "Verificación de Stock")
                Else
                    Cantidad = detPedido.Rows(i).Item("CANTIDADPEDIDO")
                    'Actualizar Cantidad si no cubre el pedido
                    If CantidadEnStock < Cantidad Then
                        MsgBox("El Producto " & detPedido.Rows(i).Item("CODIGOBARRA") & " " & detPedido.Rows(i).Item("DESPRODUCTO") & vbNewLine & "no tiene stock suficiente para cubrir este pedido." & vbNewLine & _
                               "El Producto se incluirá igual en la factura, pero solo con la cantidad disponible.", MsgBoxStyle.Information, "Verificación de Stock")
                        TxtMoneda3.TextoSQL(CantidadEnStock)
                        Cantidad = CType(TxtMoneda3.Text, Decimal)
                    Else
                        TxtMoneda3.TextoSQL(CType(detPedido.Rows(i).Item("CANTIDADPEDIDO"), Decimal))
                        Cantidad = CType(TxtMoneda3.Text, Decimal)
                    End If

                    'Cargar Variables
                    TextBox9.Text = detPedido.Rows(i).Item("CODIGOBARRA")
                    TextBox9.Tag = detPedido.Rows(i).Item("codproducto")
                    TextBox10.Text = detPedido.Rows(i).Item("DESPRODUCTO")
                    TxtMoneda19.Text = detPedido.Rows(i).Item("PORCENTAJEIVA") 'IVA
                    TxtMoneda4.TextoSQL(CType(detPedido.Rows(i).Item("PRECIOVENTABRUTO"), Decimal)) 'precio Venta

                    PrecioVentaBruto = CType(TxtMoneda4.Text, Decimal)


                    'BUSAR SUGERIR PRECIO ACTUAL
                    SugerirPrecioActual(TextBox9.Tag, listaprecio)

                    'Contemplar los precios según factura
                    If CDbl(TextBox11.Text) = 1 Then
                        Dim ValorAux As Decimal = precioventalistaActual
                        Dim PorcentajeIVA As Decimal
                        If CDbl(CALCIVA) = 0 Then
                            PorcentajeIVA = CType(TxtMoneda19.Text, Decimal)
                        Else
                            PorcentajeIVA = CType(TxtMoneda22.Text, Decimal)
                        End If

                        precioventalistaActual = Decimal.Add(ValorAux, Decimal.Divide(Decimal.Multiply(ValorAux, PorcentajeIVA), 100))
                        precioventalistaActual = sentFuncion.Ajuste(precioventalistaActual, 2)
                        precioventalistaActual = Decimal.Round(precioventalistaActual, canDecimales)
                    End If

                    ' A temporary TxtMoneda is used only to format the current price for the
                    ' message.
                    Dim txtpreaux As New TxtMoneda.TxtMoneda()
                    txtpreaux.Text = precioventalistaActual
                    txtpreaux.TextoSQL(txtpreaux.Text)
                    ' A price difference is only reported; the line keeps the order's price.
                    If PrecioVentaBruto <> precioventalistaActual Then
                        MsgBox("El Producto " & detPedido.Rows(i).Item("CODIGOBARRA") & " " & detPedido.Rows(i).Item("DESPRODUCTO") & vbNewLine &
                               "tiene una variacion en el precio de venta, actualmente es: " & txtpreaux.Text & vbNewLine &
                           "El Producto se incluirá igual en la factura con el precio del pedido.", MsgBoxStyle.Information, "Verificación de Stock")
                    End If

                    ' Lines with IVA above 0 put quantity × price in TxtMoneda6, and the rest put
                    ' it in TxtMoneda5. Example: 3 × 50 = 150.
                    If detPedido.Rows(i).Item("IVA") > 0 Then
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Cantidad * PrecioVentaBruto)
                    Else
                        TxtMoneda5.TextoSQL(Cantidad * PrecioVentaBruto)
                        TxtMoneda6.Text = 0
                    End If

                    TextBox10.Tag = detPedido.Rows(i).Item("CODMONEDA") 'moneda

                    TxtMoneda18.TextoSQL(CType(detPedido.Rows(i).Item("COSTOULTIMO"), Decimal)) 'costo
                    TxtMoneda28.TextoSQL(CType(detPedido.Rows(i).Item("COSTOPROMEDIO"), Decimal)) 'costo
                    ' This overwrites the PORCENTAJEIVA value that TxtMoneda19 held for the price
                    ' check above.
                    TxtMoneda19.TextoSQL(CType(detPedido.Rows(i).Item("IVA"), Decimal)) 'PORCENTAJE IVA 
                    TxtMoneda29.TextoSQL(CType(detPedido.Rows(i).Item("DESC"), Decimal)) 'Descuento
                    TxtMoneda21.TextoSQL(CType(detPedido.Rows(i).Item("DESC"), Decimal)) 'Descuento
                    TxtMoneda20.TextoSQL(CType(detPedido.Rows(i).Item("COHEFICIENTE"), Decimal)) 'coeficiente

                    TxtMoneda30.TextoSQL(CType(detPedido.Rows(i).Item("PORCENCOMI"), Decimal))

                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()

                    ' MakeDataSet reads the staged controls, so it must run after every value and
                    ' currency conversion for the line has been set.
                    MakeDataSet(detPedido.Rows(i).Item("LINEANUMERO"))
                End If

                ' Runs for skipped lines too, so no values carry over into the next line.
                limpiarDetalle()
            Next
        Finally
            ' No line was added, either because stock was short or because an exception came
            ' before any row. The grid is unbound and the form restarts as a new invoice.
            ' Otherwise the styles are rebuilt, the grid is bound and the last line is selected.
            If detVentas.Rows.Count = 0 Then
                MsgBox("No se dispone del stock suficiente para cubrir este Pedido", MsgBoxStyle.Critical, "Ventas")
                dgDetalle.DataSource = Nothing
                dgDetalle.TableStyles.Clear()

                DesBloquearDatosDePedido()
                limpiar()
                Nuevo()
                txtTipoComprobante.Focus()

            Else
                'Volvemos a crear la Tabla de Estilos
                MakeDataStyle()
                'Cargar Grid
                dgDetalle.DataSource = detVentas
                dgDetalle.CurrentRowIndex = detVentas.Rows.Count - 1
            End If

        End Try
    End Sub
#End Region

End Class
End Namespace
