' Loads one stored purchase into the form's controls and grids, and routes toolbar clicks, hover
' image swaps and focus events to the form's routines. AsignarDataBindsBuscar fetches the header
' by key, binds its columns into text boxes and labels, and calls LimpiarDatabinds and
' LimpiarDatabindsMoneda both before and after reading them. It then runs loaders for percentages,
' detail lines, installments, orders and expenses, each keyed by TextBox1.Text rather than by the
' search parameter. Each loader walks the shared reader dr, fills the entry controls per row and
' calls a MakeDataSet/Agregar pair to append the row. It then closes dr in Finally and rebuilds
' the grid style.
Option Strict Off
Option Explicit On
Namespace Stock
Partial Public Class CompraCOPIA
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' TextBox1 must already hold the purchase key, because every loader called below reads it
    ''' instead of parametro_busqueda. actualizaDetalle must be set before the call, since it alone
    ''' decides whether detail lines reload.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Rows.Clear acts on the table held before the fetch; the next line replaces the field
        ' with the newly returned table.
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentCompras.DsRecorrerDescripcion(Val(parametro_busqueda), Principal.EmpCodigo)
        ' Text carries the visible number and Tag the internal code. Later code reads the Tags
        ' (branch and voucher type for the printer lookup, currency at CargaDetalle, COD_SUCURSAL
        ' at the end), so each Tag binding must stay.
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NOMBREPROVEEDOR"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label30.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCOMPRA"))
        Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHACOMPRA"))
        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCENTRO"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODTIPOGASTODET"))
        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCENTRO"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TIPOGASTODET"))
        Label32.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCENTRO"))
        Label35.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESTIPOGASTO"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESMONEDA"))
        cmdFormaPago.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "FECHAPROCESO"))
        TextBox23.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NROORDEN"))
        TextBox24.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NROTIMBRADO"))
        TextBox26.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMEROTOL"))
        TextBox27.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "CELGIRO"))
        Label64.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NOMBREPDA"))
        ' When a TOL number is present, the bound NOMBREPDA text is replaced by whatever
        ' Descripcion_Tabla returns for trimmed APELLIDO plus NOMBRE from PROVEEDOR, matched on
        ' NUMEROTOL and the company code.
        If TextBox26.Text.Length > 0 Then Label64.Text = Principal.funcion.Descripcion_Tabla("max((RTRIM(APELLIDO)+' ' + RTRIM(NOMBRE)))", "PROVEEDOR", "NUMEROTOL", TextBox26.Text.Trim, Principal.EmpCodigo)
        ' The condition is built from the branch and voucher Tags bound above and ends in "AND
        ' IP", with the machine's IP passed as the value. The printer therefore depends on branch,
        ' voucher type and this machine. An empty Tag becomes 0 through Val.
        Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Val(TextBox8.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
        ' Runs after the currency Tag is bound and before the amount boxes are bound; keep that
        ' order when moving bindings.
        decimalmoneda()
        DecimalCotizacion()
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMRESPONSABLE"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESRESPONSABLE"))
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALCOMPRA"))
        TxtMoneda23.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "BASEIMPONIBLE"))
        TxtMoneda29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "IMPORTEORDENPAGO"))
        TxtMoneda33.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "IMPORTERETENCION"))
        TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "MODALIDADPAGO"))
        Label62.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "USUARIO"))
        TextBox28.DataBindings.Add(New System.Windows.Forms.Binding("TEXT", dtDescripcion, "VERIFICADO"))
        ' Only the exact text "1" checks the box; empty, "0" or any other value leaves it
        ' unchecked.
        If TextBox28.Text = "1" Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
        ' Second call after every bound value has been read into the controls, so everything below
        ' works on the values as they now stand in the boxes.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each amount box passes its own current text back through TextoSQL, the same call the
        ' loaders use when setting values from the database.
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
        CargaPorcentajePrecio()
        If actualizaDetalle Then CargaDetalle()
        ' Reset before loading installments: CargaFacturaPagar increments it per row and captures
        ' fechaPV only when it reaches 1.
        cuentacuota = 0
        CargaFacturaPagar()
        CargaOrdenCompra()
        CargaGastoCompra()
        ' MODALIDADPAGO "1" selects RadioButton2 and disables cmdFormaPago; any other value,
        ' including empty, selects RadioButton1 and enables it.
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
        CargarDsnBinds()
        CargarSimCardBinds()
        CargarRangoGenerados()
        CargarFormaDePago()
        CargarTipoGasto()
        ' The Tag is an Object; Option Strict Off lets it be assigned without a cast.
        Principal.COD_SUCURSAL = TextBox8.Tag
    End Sub
    ''' <summary>
    ''' Reloads the installment grid for the purchase in TextBox1. Each reader row fills installment
    ''' number, amount and due date, then is appended through MakeDataSetPaganza before
    ''' limpiaFormaPago runs.
    ''' </summary>
    Public Sub CargaFacturaPagar()

        dr = sentCompras.drfacpag(Val(TextBox1.Text))
        limpiardetallepago()
        Try
            While dr.Read

                ' Under Option Strict Off these are implicit conversions; a DBNull column throws.
                ' Finally still closes the reader and builds the style.
                TxtMoneda16.Text = dr.Item("cuota")
                TxtMoneda13.Text = dr.Item("importe")
                TextBox25.Text = dr.Item("vencimiento")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)

                cuentacuota += 1
                ' Only the first row read sets fechaPV, so it holds the due date the reader
                ' returns first. With no rows it keeps its previous value.
                If cuentacuota = 1 Then fechaPV = TextBox25.Text
                MakeDataSetPaganza()
                limpiaFormaPago()


            End While
        Finally
            ' Closing here, even after an exception, frees the shared dr before the next loader
            ' reassigns it.
            dr.Close()
            MakeDataStylePaganza()
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the linked purchase orders. TextBox15.Tag ends up holding the code of the last order
    ''' read, which CargaDetalle(1) uses as its key.
    ''' </summary>
    Public Sub CargaOrdenCompra()

        dr = sentCompras.drOrdenCompra(Val(TextBox1.Text))
        LimpiarOrdenCompra()
        Try
            While dr.Read

                TextBox14.Text = dr.Item("COMPROBANTE")
                TextBox14.Tag = dr.Item("CODCOMPROBANTE")
                TextBox15.Text = dr.Item("NUMORDENCOMPRA")
                TextBox15.Tag = dr.Item("CODORDENCOMPRA")

                MakeDataSetOrdenCompra()
                AgregarNuevaOrden()

            End While
        Finally
            dr.Close()
            MakeDataStyleOrdenCompra()

        End Try
    End Sub
    ''' <summary>
    ''' Reloads the extra expenses. Each row carries its own currency, two rates and an amount,
    ''' formatted through TextoSQL before being appended.
    ''' </summary>
    Public Sub CargaGastoCompra()
        dr = sentCompras.drGastoCompra(Val(TextBox1.Text))
        LimpiarGastoCompra()
        Try
            While dr.Read
                TextBox16.Tag = dr.Item("CODGASTO")
                TextBox16.Text = dr.Item("NUMGASTO")
                TextBox17.Tag = dr.Item("CODMONEDA")
                TextBox17.Text = dr.Item("NUMMONEDA")
                TxtMoneda18.TextoSQL(dr.Item("COTIZACION1"))
                TxtMoneda19.TextoSQL(dr.Item("COTIZACION2"))
                TxtMoneda21.TextoSQL(dr.Item("IMPORTE"))
                MakeDataSetGastoCompra()
                AgregarNuevoGasto()
            End While
        Finally
            dr.Close()
            MakeDataStyleGastoCompra()

        End Try
    End Sub
    ''' <summary>
    ''' Reloads the price percentages per customer type for the purchase, then attaches or detaches
    ''' the grid depending on whether any rows exist.
    ''' </summary>
    Public Sub CargaPorcentajePrecio()
        dr = sentCompras.drPorcentajePrecio(Val(TextBox1.Text))
        LimpiarPorcentajePrecio()
        Try
            While dr.Read
                TextBox18.Tag = dr.Item("CODTIPOCLIENTE")
                TextBox18.Text = dr.Item("NUMTIPOCLIENTE")
                Label48.Text = dr.Item("DESTIPOCLIENTE")
                TxtMoneda22.TextoSQL(dr.Item("PORCENTAJE"))
                MakeDataSetPorcentajePrecio()
                AgregarNuevoPorcentaje()
            End While
        Finally
            dr.Close()
            MakeDataStylePorcentajePrecio()
            Try
                ' With rows present, the grid binds to the dataset table and its current cell
                ' moves to the last row. For example, 3 rows give Pos 2 and cell (2, 0). With
                ' none, styles are cleared and the grid detached.
                If detPorcentajePrecio.Rows.Count <> 0 Then
                    dgPorcentajePrecio.DataSource = myDataSet.Tables("detPorcentajePrecio")
                    Dim Pos = detPorcentajePrecio.Rows.Count - 1
                    Dim myDataGrilla As New DataGridCell(Pos, 0)
                    dgPorcentajePrecio.CurrentCell = myDataGrilla
                Else
                    dgPorcentajePrecio.TableStyles.Clear()
                    dgPorcentajePrecio.DataSource = Nothing
                End If
            Catch ex As Exception
                ' Any error while attaching the grid is shown as its full text and not rethrown.
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' tipo 0 clears the detail and loads the lines of the purchase in TextBox1. Any other value
    ''' loads the lines of the order in TextBox15.Tag and appends them without clearing, passing 1
    ''' to drDetalle.
    ''' </summary>
    Public Sub CargaDetalle(Optional ByVal tipo As Integer = 0)
        If tipo = 0 Then
            limpiarDetalle()
            dr = sentCompras.drDetalle(Val(TextBox1.Text), 0)
        Else
            dr = sentCompras.drDetalle(Val(TextBox15.Tag), 1)
        End If

        Try
            While dr.Read
                ' IVA, coefficient and product currency are set before DecimalCotizacionProducto
                ' and CotizacionMonedaProducto run, so those calls see this row's values.
                TxtMoneda17.Text = dr.Item("IVA")
                TxtMoneda20.TextoSQL(dr.Item("COHEFICIENTE"))
                TextBox10.Tag = dr.Item("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TextBox9.Tag = dr.Item("CODPRODUCTO")
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                CodigoLinea.Text = dr.Item("CODLINEA")
                TxtMoneda3.TextoSQL(dr.Item("CANTIDADCOMPRA"))
                ' Quantity is taken back from the box after TextoSQL, so it is the value as the
                ' box holds it. Non-numeric text makes the implicit Decimal conversion throw.
                Dim cantidad1 As Decimal = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr.Item("COSTOBRUTO"))
                Dim CostoBruto1 As Decimal = TxtMoneda4.Text
                TxtMoneda25.TextoSQL(dr.Item("COSTOPROMEDIO"))
                TxtMoneda28.TextoSQL(dr.Item("COSTOPROMEDIOMAESTRO"))
                TxtMoneda34.TextoSQL(dr.Item("PORCENDES"))
                TextBox35.Text = dr.Item("NUMSUCURSAL")
                TextBox35.Tag = dr.Item("CODSUCURSAL")
                Fecha3.Text = dr.Item("FECHAVCTO")
                TextBox29.Text = dr.Item("LOTE")
                ' Only for order lines whose currency differs from the purchase currency. The unit
                ' cost is converted as cost × line rate ÷ purchase rate (TxtMoneda1), which must
                ' be non-zero. For example, 10 × 7000 ÷ 3500 = 20.
                If tipo <> 0 Then
                    If Not dr.Item("MONEDAORDEN") = TextBox6.Tag Then
                        Dim Cotisolescambio As Decimal = TxtMoneda1.Text
                        Dim totalCostoBrutoV As Decimal = dr.Item("COSTOBRUTO") * dr.Item("COTIZACION") / Cotisolescambio
                        TxtMoneda4.TextoSQL(totalCostoBrutoV)
                        ' CostoBruto1 is refreshed from the box so the line total below uses the
                        ' converted cost.
                        CostoBruto1 = TxtMoneda4.Text
                    End If
                End If

                ' A line with IVA above zero puts cost × quantity in TxtMoneda6 and zero in
                ' TxtMoneda5; otherwise the reverse. For example, cost 12.5 and quantity 4 give 50
                ' in whichever box applies.
                If dr.Item("IVA") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(CostoBruto1 * cantidad1)
                Else
                    TxtMoneda5.TextoSQL(CostoBruto1 * cantidad1)
                    TxtMoneda6.Text = 0
                End If
                ' Both boxes go through TextoText after being set, including the one holding zero.
                TxtMoneda5.TextoText(TxtMoneda5.Text)
                TxtMoneda6.TextoText(TxtMoneda6.Text)
                MakeDataSet()
                agregarNuevoDetalle()
            End While
        Finally
            dr.Close()
            MakeDataStyle()
            Try
                ' Same attach-or-detach step as the percentages: select the last row when lines
                ' exist, otherwise clear styles and detach the grid.
                If detCompra.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.Tables("detCompra")
                    Dim Pos = detCompra.Rows.Count - 1
                    Dim myDataGrilla As New DataGridCell(Pos, 0)
                    dgDetalle.CurrentCell = myDataGrilla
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
    ''' The toolbar handlers only delegate to the form's routines of the same purpose.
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
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click

        ' Only a Yes answer cancels and shows the popup; No leaves the loaded data untouched.
        If MsgBox("¿Desea Cancelar la Carga del Comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Compra") = MsgBoxResult.Yes Then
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
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' The marker text is set before the focus call, so it is already in txtFocus when its
        ' focus handling runs.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click

        ' Opens the product search. A zero Campo_clave_tablas afterwards means nothing was chosen,
        ' and the entry boxes keep their values.
        Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "", "")
        If Not Campo_clave_tablas = 0 Then
            TextBox9.Tag = Campo_clave_tablas
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If
        ' Focus returns to the barcode box whether or not a product was picked.
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Linea is the 1-based selected detail line, and 0 means none is selected. In that case
    ''' nothing is deleted, but the grid rebind at the end still runs.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Not Linea = 0 Then
            Dim frmMensaje As New frmMensaje
            frmMensaje.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            frmMensaje.ShowDialog()
            If frmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim ds As New DataSet
                Dim i As Integer
                Dim k As Long
                ' The index is taken before Linea is reset, so a second call without a new
                ' selection does nothing.
                i = Linea - 1
                Linea = 0

                Try
                    detCompra.Rows(i).Delete()
                    Dim contf As Long
                    Dim pos As Long
                    Dim contc As Integer
                    ' Card, SIM card and DSN rows are removed for the product whose code sits in
                    ' TextBox9.Tag, not necessarily the product of the deleted line. An empty Tag
                    ' makes the filter invalid and jumps to the Catch.
                    detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    contf = detTarjeta.DefaultView.Count - 1
                    pos = contf
                    k = 0
                    ' Deleting from the filtered view shifts the remaining matches down.
                    ' Decrementing both k and contf keeps k on the same index until every match is
                    ' gone. For example, with 3 matches, index 0 is deleted three times.
                    Do While k <= contf
                        If k <= contf Then
                            detTarjeta.DefaultView.Delete(k)
                            contf = contf - 1
                            k = k - 1
                        Else
                            Exit Do
                        End If
                        k = k + 1
                    Loop
                    ' Clearing the filter before renumbering lets Lin run 1..n over all rows of
                    ' the table.
                    detTarjeta.DefaultView.RowFilter = ""

                    If detTarjeta.Rows.Count = 0 Then
                        dgTarjeta.DataSource = Nothing
                    Else
                        contc = detTarjeta.Rows.Count - 1
                        For i = 0 To contc
                            detTarjeta.Rows(i).Item("Lin") = i + 1
                        Next
                    End If

                    detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    contf = detSimcard.DefaultView.Count - 1
                    pos = contf
                    k = 0
                    Do While k <= contf
                        If k <= contf Then
                            detSimcard.DefaultView.Delete(k)
                            contf = contf - 1
                            k = k - 1
                        Else
                            Exit Do
                        End If
                        k = k + 1
                    Loop
                    detSimcard.DefaultView.RowFilter = ""

                    If detSimcard.Rows.Count = 0 Then
                        dgSimcard.DataSource = Nothing
                    Else
                        contc = detSimcard.Rows.Count - 1
                        For i = 0 To contc
                            detSimcard.Rows(i).Item("Lin") = i + 1
                        Next
                    End If

                    detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    contf = detDsn.DefaultView.Count - 1
                    pos = contf
                    k = 0
                    Do While k <= contf
                        If k <= contf Then
                            detDsn.DefaultView.Delete(k)
                            contf = contf - 1
                            k = k - 1
                        Else
                            Exit Do
                        End If
                        k = k + 1
                    Loop
                    detDsn.DefaultView.RowFilter = ""

                    If detDsn.Rows.Count = 0 Then
                        dgDsn.DataSource = Nothing
                    Else
                        contc = detDsn.Rows.Count - 1
                        For i = 0 To contc
                            detDsn.Rows(i).Item("Lin") = i + 1
                        Next
                    End If

                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
                ' Renumbering runs even if the Catch above fired, so Lin stays consecutive in row
                ' order.
                Dim a As Integer
                a = detCompra.Rows.Count - 1
                For i = 0 To a
                    detCompra.Rows(i).Item("Lin") = i + 1
                Next

                ' The detail state flags are set before MakeTotales recalculates the footer
                ' totals.
                EstadoDetalle = 0
                EstadoDetalle8 = 1
                MakeTotales()
                ' Once the last line is gone, GroupBox2 is enabled again.
                If detCompra.Rows.Count = 0 Then
                    Me.GroupBox2.Enabled = True
                End If
            Else
                ' On No, the grid selection is dropped and the cursor goes back to the barcode
                ' box.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            ' agregarNuevoDetalle runs after either answer, and the dialog is disposed afterwards.
            agregarNuevoDetalle()
            frmMensaje.Dispose()
        End If

        ' Reattaching the grid happens in every case, so its current cell ends on the last
        ' remaining line.
        If detCompra.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.Tables("detCompra")
            Dim Pos = detCompra.Rows.Count - 1
            Dim myDataGrilla As New DataGridCell(Pos, 0)
            dgDetalle.CurrentCell = myDataGrilla
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Each hover pair works the same way: moving over the normal image shows the alternate one,
    ''' and leaving the alternate restores the normal one. Zoom2 and Volcar2 are the images whose
    ''' clicks are handled.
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
    ''' <summary>
    ''' Each detail entry box calls MoverLinea with itself and True when it gains focus.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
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
