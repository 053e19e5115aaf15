Imports System.Data.SqlClient
Imports ClasesFijas.Botonera
Imports LaMarvin.Windows.Forms

Namespace Stock
Partial Public Class CompraCOPIAVerificacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the header from the row returned for parametro_busqueda and the company code. Text
    ''' properties get visible numbers and Tag properties get internal codes. Later code reads the
    ''' Tags, for example TextBox8.Tag and TextBox3.Tag in the printer lookup and TextBox6.Tag in
    ''' CargaDetalle.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        ' Old bindings must go first, because WinForms throws an ArgumentException when a second
        ' binding is added to the same property of the same control.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentCompras.DsRecorrerDescripcion(Val(parametro_busqueda), Principal.EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBREPROVEEDOR"))


        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPRA"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHACOMPRA"))

        TextBox12.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCENTRO"))
        TextBox11.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTIPOGASTODET"))

        TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCENTRO"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOGASTODET"))
        Label32.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCENTRO"))
        Label35.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTIPOGASTO"))


        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        ' The button's Tag carries the FECHAPROCESO value, not a caption.
        cmdFormaPago.DataBindings.Add(New Binding("Tag", dtDescripcion, "FECHAPROCESO"))

        TextBox23.DataBindings.Add(New Binding("Text", dtDescripcion, "NROORDEN"))
        TextBox24.DataBindings.Add(New Binding("Text", dtDescripcion, "NROTIMBRADO"))

        TextBox26.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMEROTOL"))
        TextBox27.DataBindings.Add(New Binding("Text", dtDescripcion, "CELGIRO"))
        Label64.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBREPDA"))
        ' When a NUMEROTOL number is present, the bound NOMBREPDA text is replaced by the trimmed
        ' surname and name looked up in PROVEEDOR by that number.
        If TextBox26.Text.Length > 0 Then
            Label64.Text = Principal.funcion.Descripcion_Tabla("max((RTRIM(APELLIDO)+' ' + RTRIM(NOMBRE)))", "PROVEEDOR", "NUMEROTOL", TextBox26.Text.Trim, Principal.EmpCodigo)
        End If
        ' Reads the printer for this branch, voucher type and machine IP from DETPC. The third
        ' argument adds branch and voucher codes from the Tags bound just above and ends with "AND
        ' IP", so the IP becomes the compared key. It needs those Tags bound first.
        nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Val(TextBox8.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)

        ' Runs after the currency Tag is bound and before the amount boxes are bound.
        decimalmoneda()
        DecimalCotizacion()
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRESPONSABLE"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRESPONSABLE"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda12.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALCOMPRA"))
        TxtMoneda23.DataBindings.Add(New Binding("Text", dtDescripcion, "BASEIMPONIBLE"))
        TxtMoneda29.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTEORDENPAGO"))
        TxtMoneda33.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTERETENCION"))


        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "MODALIDADPAGO"))
        Label62.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))

        ' VERIFICADO goes through a text box only to drive the checkbox: "1" ticks it, and any
        ' other value, including empty, clears it.
        TextBox28.DataBindings.Add(New Binding("TEXT", dtDescripcion, "VERIFICADO"))
        If TextBox28.Text = "1" Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
        ' Each bound control already holds its value, so the bindings can be dropped here. The
        ' amount boxes then pass their own text back through TextoSQL.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        TxtMoneda33.TextoSQL(TxtMoneda33.Text)

        ' The detail grid reloads only when actualizaDetalle is True. The other loaders always
        ' run.
        CargaPorcentajePrecio()
        If actualizaDetalle = True Then CargaDetalle()
        ' CargaFacturaPagar increments this counter per installment and does not reset it, so it
        ' must start from zero here.
        cuentacuota = 0
        CargaFacturaPagar()
        CargaOrdenCompra()
        CargaGastoCompra()
        ' MODALIDADPAGO "1" selects RadioButton2 and locks cmdFormaPago. Any other value,
        ' including empty, selects RadioButton1 and unlocks it.
        If TextBox13.Text = "1" Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
            cmdFormaPago.Enabled = False
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
            cmdFormaPago.Enabled = True
        End If
        CargarTarjetas()
        Cargardsnbinds()
        CargarSimCardBinds()
        CargarRangoGenerados()
        CargarFormaDePago()
        CargarTipoGasto()

        ' The branch code survives the binding cleanup because the Tag kept its last value.
        COD_SUCURSAL = TextBox8.Tag


    End Sub

    ''' <summary>
    ''' Loads the installments of the document numbered in TextBox1. Each row passes through the
    ''' entry boxes into MakeDataSetPaganza. The Finally closes dr even when a column read throws,
    ''' and still styles the grid.
    ''' </summary>
    Sub CargaFacturaPagar()
        dr = sentCompras.drfacpag(Val(TextBox1.Text))
        limpiardetallepago()
        Try
            Do While dr.Read()
                TxtMoneda16.Text = dr("cuota")
                TxtMoneda13.Text = dr("importe")
                TextBox25.Text = dr("vencimiento")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)

                cuentacuota = cuentacuota + 1
                ' Only the first installment sets fechaPV. With three rows the counter goes 1, 2,
                ' 3, and fechaPV keeps the first row's due date.
                If cuentacuota = 1 Then fechaPV = TextBox25.Text
                MakeDataSetPaganza()

                limpiaFormaPago()


            Loop
        Finally
            dr.Close()
            MakeDataStylePaganza()

        End Try
    End Sub
    ''' <summary>
    ''' Loads linked purchase orders, with number in Text and code in Tag. TextBox15.Tag stays
    ''' holding the last order read, and CargaDetalle(1) later uses it to fetch that order's lines.
    ''' </summary>
    Sub CargaOrdenCompra()

        dr = sentCompras.drOrdenCompra(Val(TextBox1.Text))

        LimpiarOrdenCompra()
        Try
            Do While dr.Read()

                TextBox14.Text = dr("COMPROBANTE")

                TextBox14.Tag = dr("CODCOMPROBANTE")
                TextBox15.Text = dr("NUMORDENCOMPRA")

                TextBox15.Tag = dr("CODORDENCOMPRA")
                MakeDataSetOrdenCompra()
                AgregarNuevaOrden()
            Loop
        Finally
            dr.Close()
            MakeDataStyleOrdenCompra()
        End Try

    End Sub
    ''' <summary>
    ''' Loads the extra purchase costs, each with its currency, two rates and amount, and adds every
    ''' row to the cost table.
    ''' </summary>
    Sub CargaGastoCompra()

        dr = sentCompras.drGastoCompra(Val(TextBox1.Text))
        LimpiarGastoCompra()
        Try
            Do While dr.Read()
                TextBox16.Tag = dr("CODGASTO")

                TextBox16.Text = dr("NUMGASTO")

                TextBox17.Tag = dr("CODMONEDA")
                TextBox17.Text = dr("NUMMONEDA")
                TxtMoneda18.TextoSQL(dr("COTIZACION1"))

                TxtMoneda19.TextoSQL(dr("COTIZACION2"))

                TxtMoneda21.TextoSQL(dr("IMPORTE"))

                MakeDataSetGastoCompra()
                AgregarNuevoGasto()
            Loop
        Finally
            dr.Close()
            MakeDataStyleGastoCompra()
        End Try

    End Sub

    ''' <summary>
    ''' Loads one percentage per client type. After styling, the grid is bound only when rows exist,
    ''' and the current cell moves to the last row. Otherwise styles and data source are cleared.
    ''' Errors in that step are shown in a message box and not raised.
    ''' </summary>
    Sub CargaPorcentajePrecio()

        dr = sentCompras.drPorcentajePrecio(Val(TextBox1.Text))

        LimpiarPorcentajePrecio()
        Try
            Do While dr.Read()
                TextBox18.Tag = dr("CODTIPOCLIENTE")
                TextBox18.Text = dr("NUMTIPOCLIENTE")
                Label48.Text = dr("DESTIPOCLIENTE")
                TxtMoneda22.TextoSQL(dr("PORCENTAJE"))
                MakeDataSetPorcentajePrecio()
                AgregarNuevoPorcentaje()

            Loop
        Finally
            dr.Close()
            MakeDataStylePorcentajePrecio()

            Try
                If (detPorcentajePrecio.Rows.Count <> 0) Then
                    dgPorcentajePrecio.DataSource = myDataSet.Tables("detPorcentajePrecio")
                    ' With 4 rows the cursor lands on index 3, the last line.
                    Dim row As Integer = detPorcentajePrecio.Rows.Count - 1
                    Dim x As New DataGridCell(row, 0)
                    dgPorcentajePrecio.CurrentCell = x
                Else
                    dgPorcentajePrecio.TableStyles.Clear()
                    dgPorcentajePrecio.DataSource = Nothing
                End If

            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

        End Try
    End Sub
    ''' <summary>
    ''' With tipo 0, clears the detail and loads the document's own lines by TextBox1. With any
    ''' other tipo, it loads the lines of the order whose code is in TextBox15.Tag without clearing,
    ''' so they are appended.
    ''' </summary>
    Sub CargaDetalle(Optional ByVal tipo As Integer = 0)

        If tipo = 0 Then
            limpiarDetalle()
            dr = sentCompras.drDetalle(Val(TextBox1.Text), 0)
        Else
            dr = sentCompras.drDetalle(Val(TextBox15.Tag), 1)
        End If

        Try
            Do While dr.Read()
                TxtMoneda17.Text = dr("IVA")
                TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))
                TextBox10.Tag = dr("CODMONEDA")

                ' The product currency code must be in TextBox10.Tag before these two calls.
                ' TextBox10.Text is overwritten with the description only afterwards.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                TextBox9.Tag = dr("CODPRODUCTO")
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                CodigoLinea.Text = dr("CODLINEA")

                TxtMoneda3.TextoSQL(dr("CANTIDADCOMPRA"))
                Dim Cant As Decimal
                ' Quantity and cost are read back from the boxes after TextoSQL, so they take
                ' whatever form the box gives them, converted implicitly to Decimal.
                Cant = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr("COSTOBRUTO"))
                Dim costo As Decimal
                costo = TxtMoneda4.Text
                TxtMoneda25.TextoSQL(dr("COSTOPROMEDIO"))
                TxtMoneda28.TextoSQL(dr("COSTOPROMEDIOMAESTRO"))
                TxtMoneda34.TextoSQL(dr("PORCENDES"))

                TextBox35.Text = dr("NUMSUCURSAL")
                TextBox35.Tag = dr("CODSUCURSAL")
                Fecha3.Text = dr("FECHAVCTO")
                TextBox29.Text = dr("LOTE")
                ' Order lines in a currency other than the header's are re-expressed through the
                ' header rate: cost 10 at line rate 7000 with header rate 1 gives 10 × 7000 / 1 =
                ' 70000. A header rate of zero makes the Decimal division throw
                ' DivideByZeroException.
                If (Not tipo = 0) Then
                    If Not (dr("MONEDAORDEN") = TextBox6.Tag) Then
                        Dim CoFRetorno As Decimal = TxtMoneda1.Text
                        Dim cosNew As Decimal = (dr("COSTOBRUTO") * dr("COTIZACION")) / CoFRetorno
                        TxtMoneda4.TextoSQL(cosNew)
                        costo = TxtMoneda4.Text
                    End If
                End If


                ' The line total goes into exactly one of the two boxes. For example, quantity 3
                ' at cost 2.50 with IVA 10 gives TxtMoneda6 = 7.50 and TxtMoneda5 = 0. IVA of zero
                ' or less reverses the placement.
                If dr("IVA") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Decimal.Multiply(costo, Cant))
                Else
                    TxtMoneda5.TextoSQL(Decimal.Multiply(costo, Cant))
                    TxtMoneda6.Text = 0
                End If
                ' Both totals are converted back with TextoText before MakeDataSet reads them.
                TxtMoneda5.TextoText(TxtMoneda5.Text)
                TxtMoneda6.TextoText(TxtMoneda6.Text)
                MakeDataSet()
                agregarNuevoDetalle()

            Loop
        Finally
            dr.Close()
            ' Uses the same rebinding rule as CargaPorcentajePrecio: bind and select the last row
            ' when lines exist, otherwise detach the grid.
            MakeDataStyle()
            Try
                If (detCompra.Rows.Count <> 0) Then
                    dgDetalle.DataSource = myDataSet.Tables("detCompra")
                    Dim row As Integer = detCompra.Rows.Count - 1
                    Dim x As New DataGridCell(row, 0)
                    dgDetalle.CurrentCell = x
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' Toolbar handlers only delegate to the class's own methods.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    ''' <summary>
    ''' Cancels only on an explicit Yes, then shows a popup notice.
    ''' </summary>
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        If MsgBox("¿Desea Cancelar la Carga del Comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.Yes Then
            Cancelar()
            Principal.Mensaje("Operación Cancelada", WinPopup1)
        End If
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    ''' <summary>
    ''' Puts the marker "linea" into txtFocus and moves focus there.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    ''' <summary>
    ''' Opens the product search over PRODUCTOS and reads the shared Campo_* results. A key of zero
    ''' means nothing was chosen, so the fields stay unchanged. Focus returns to the barcode box
    ''' either way.
    ''' </summary>
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click

        MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "", "")

        If Not (Campo_clave_tablas = 0) Then
            TextBox9.Tag = Campo_clave_tablas
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas

        End If
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Linea is the 1-based selected detail line, and 0 means none. With no selection, only the
    ''' grid rebinding at the end runs.
    ''' </summary>
    Private Sub EliminarDetalle()

        If Linea <> 0 Then
            Dim frmmsg As New frmMensaje()
            frmmsg.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            frmmsg.ShowDialog()
            If frmmsg.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim lineas As Integer, mydatatemp As New DataSet
                lineas = Linea - 1

                ' Resetting the selection before deleting leaves no line selected afterwards, even
                ' if a delete below throws.
                Linea = 0

                Try

                    detCompra.Rows(lineas).Delete()

                    ' The card, SIM and dsn tables are filtered to rows of the product coded in
                    ' TextBox9.Tag, so its dependent rows go with the line.
                    detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    Dim filas As Long = detTarjeta.DefaultView.Count - 1
                    Dim var As Long
                    ' A VB For evaluates its upper bound once, so shrinking filas does not stop
                    ' the loop. The explicit check does. Each delete shifts the view, so var is
                    ' stepped back to reread index 0. With 3 matches: filas 2, then 1, then 0,
                    ' then -1, and var 0 > -1 exits after three deletes.
                    For var = 0 To filas
                        If var > filas Then
                            Exit For
                        End If

                        detTarjeta.DefaultView.Delete(var)

                        filas = filas - 1
                        var = var - 1
                    Next

                    detTarjeta.DefaultView.RowFilter = ""


                    If detTarjeta.Rows.Count = 0 Then
                        dgTarjeta.DataSource = Nothing
                    Else
                        ' Remaining rows are renumbered 1..n in Lin so numbering has no gaps.
                        Dim rowActualiza As Integer = detTarjeta.Rows.Count - 1
                        lineas = 0
                        While lineas <= rowActualiza
                            detTarjeta.Rows(lineas)("Lin") = lineas + 1
                            lineas += 1
                        End While

                    End If
                    'SimCard

                    detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    filas = detSimcard.DefaultView.Count - 1
                    For var = 0 To filas
                        If var > filas Then
                            Exit For
                        End If
                        detSimcard.DefaultView.Delete(var)
                        filas -= 1
                        var -= 1
                    Next
                    detSimcard.DefaultView.RowFilter = ""


                    If detSimcard.Rows.Count = 0 Then
                        dgSimcard.DataSource = Nothing
                    Else
                        Dim rowActualiza As Integer = detSimcard.Rows.Count - 1
                        lineas = 0
                        While lineas <= rowActualiza
                            detSimcard.Rows(lineas)("Lin") = lineas + 1
                            lineas += 1
                        End While
                    End If
                    ''dsn

                    detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    filas = detDsn.DefaultView.Count - 1
                    For var = 0 To filas
                        If var > filas Then
                            Exit For
                        End If
                        detDsn.DefaultView.Delete(var)
                        filas -= 1
                        var -= 1
                    Next
                    detDsn.DefaultView.RowFilter = ""


                    If detDsn.Rows.Count = 0 Then
                        dgDsn.DataSource = Nothing
                    Else
                        Dim rowActualiza As Integer = detDsn.Rows.Count - 1
                        lineas = 0
                        While lineas <= rowActualiza
                            detDsn.Rows(lineas)("Lin") = lineas + 1
                            lineas += 1
                        End While
                    End If

                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
                ' The purchase lines are renumbered the same way. This step sits outside the Try,
                ' so it runs even if the dependent-table cleanup failed.
                Dim row As Integer = detCompra.Rows.Count - 1
                lineas = 0
                While lineas <= row
                    detCompra.Rows(lineas)("Lin") = lineas + 1
                    lineas += 1
                End While

                ' These state flags are set and totals are recomputed after removal. The header
                ' group reopens only once no lines remain.
                EstadoDetalle = 0
                EstadoDetalle8 = 1
                MakeTotales()
                If detCompra.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                End If
            Else
                ' On No, the grid row is deselected and the entry returns to the barcode box.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            ' The blank-line reset and the dialog disposal run whether the answer was Yes or No.
            agregarNuevoDetalle()
            frmmsg.Dispose()
        End If

        ' Runs on every path, including no selection, so the grid always reflects detCompra.
        If (detCompra.Rows.Count <> 0) Then
            dgDetalle.DataSource = myDataSet.Tables("detCompra")
            Dim row As Integer = detCompra.Rows.Count - 1
            Dim x As New DataGridCell(row, 0)
            dgDetalle.CurrentCell = x
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Each icon is a pair: the "1" image shows at rest, and its "2" twin appears on hover and
    ''' hides on leave. The click handlers therefore sit on the "2" controls.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub
    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub
    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub
    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
    'Detecta foco
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        ' Focus entering any detail entry box calls MoverLinea with that box and True.
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub

End Class
End Namespace
