' Shows one production order: its header is read into the form's controls, and its product lines
' go into an in-memory table displayed in a grid. AsignarDataBinds and AsignarDataBindsBuscar get
' the order code from TextBox1 and fetch the order's description row. They bind the header
' controls to it and then detach the bindings, so the controls keep plain copied values. Each then
' calls CargarProductos, which replays every saved line through the entry controls and
' MakeDatasetProductos. The fields estadoDetalle, linea, i, aux and costo are shared between the
' methods that load, edit and append lines. DecimalMoneda reads the currency code in TextBox8.Tag,
' so it has to run after that code is set. Its rounding value is also used when the order is
' printed with Crystal Reports.
Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock
Partial Public Class Maquina2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the header from the current row of dtCodigo. Bindings are added only long enough to
    ''' copy values into the controls, then dropped by the second LimpiarDatabinds call.
    ''' </summary>
    Private Sub AsignarDataBinds()

        ' Existing bindings are cleared first because WinForms throws ArgumentException when a
        ' second binding is added for a property that is already bound.
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODORDENPRODUCCION"))

        dtDescripcion.Rows.Clear()
        ' Reads the Text that the binding above has just pushed in. Val turns a blank or
        ' non-numeric code into 0.
        dtDescripcion = sentOrdenProduccion.DsRecorrerDescripcion(Val(TextBox1.Text))

        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        ' The handler is called directly with Nothing for both arguments, so it must not use
        ' sender or e.
        TextBox2_Validated(Nothing, Nothing)

        ' The Tag binding has to come before the printer lookup below, which builds its filter
        ' from TextBox3.Tag.
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
        Label4.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        ' Numero de comprobante
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMERO"))

        ' Impresora designada
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "PROVEEDOR"))
        'Fecha
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))

        ' Observacion
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))

        ' Moneda
        TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label11.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        ' Runs after the currency Tag is bound and before the rate boxes are bound, so the decimal
        ' counts match the loaded currency.
        DecimalMoneda()

        ' Cotizacion
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        ' Detaches everything. The controls keep the values copied from the table's current row,
        ' which is its first row after a fresh fetch.
        LimpiarDatabinds()

        ' Legejo Textos SQL-----------------------
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        ' Fin Legajo Textos SQL-------------------
        CargarProductos()

    End Sub

    ''' <summary>
    ''' Same loading sequence as AsignarDataBinds, but TextBox1 is not rebound, so it uses whatever
    ''' order code TextBox1 already holds.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        LimpiarDatabinds()

        dtDescripcion.Rows.Clear()
        ' The description row is fetched by TextBox1's current text. Val gives 0 for an empty box.
        dtDescripcion = sentOrdenProduccion.DsRecorrerDescripcion(Val(TextBox1.Text))

        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox2_Validated(Nothing, Nothing)

        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
        Label4.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        ' Numero de comprobante
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMERO"))

        ' Impresora designada
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "PROVEEDOR"))
        'Fecha
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))

        ' Observacion
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))

        ' Moneda
        TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label11.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        DecimalMoneda()

        ' Cotizacion
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        LimpiarDatabinds()

        ' Legejo Textos SQL-----------------------
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        ' Fin Legajo Textos SQL-------------------
        CargarProductos()

    End Sub

    ''' <summary>
    ''' Prints the current order on the printer resolved during loading, after asking the user to
    ''' confirm.
    ''' </summary>
    Private Sub Imprimir()

        ' An empty printer name, or a lookup that returned "0", means no printer is set up for
        ' this branch, voucher type and machine. Only the message is shown.
        If nomImpresora = "" Or nomImpresora = "0" Then Principal.Mensaje("Comprobante no impreso", WinPopup1) : Exit Sub

        If MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Orden de Producción") = MsgBoxResult.Yes Then

            Principal.Mensaje("Imprimiendo comprobante", WinPopup1)
            reporte = New Reportes.impOrdenProduccion
            ' canDecimalesRedondeo comes from the last DecimalMoneda call, so the printed rounding
            ' follows the currency currently loaded.
            reporte.SetDataSource(informe.ImpOrdenProduccion(Val(TextBox1.Text), canDecimalesRedondeo))
            reporte.PrintOptions.PrinterName = nomImpresora
            ' Prints one copy, uncollated. Start and end pages of 0 print every page.
            reporte.PrintToPrinter(1, False, 0, 0)

        End If

    End Sub

    ''' <summary>
    ''' Loads the currency with the top PRIORIDAD and then its exchange rates. Any failure,
    ''' including an empty result where Rows(0) throws, shows a message and cancels the form.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            ' Obtenemos la moneda predeterminada
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox8.Tag = dtMoneda.Rows(0).Item("CODMONEDA")
            TextBox8.Text = dtMoneda.Rows(0).Item("NUMMONEDA")
            Label11.Text = dtMoneda.Rows(0).Item("DESMONEDA")
            ' Rates depend on the currency Tag set just above, so this call must come after it.
            MonedaCotizacion()
        Catch
            Mensaje("No existe moneda predeterminada", WinPopup1)
            Cancelar()
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Copies the selling rates for the current currency and the date in Fecha1 into the two rate
    ''' boxes.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dtMonedaCotizacion As New DataSet

            ' Decimal settings are applied before the values arrive, so the rates are shown with
            ' the currency's precision.
            DecimalMoneda()
            dtMonedaCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox8.Tag, Fecha1.FechaCadena)


            ' Both boxes are cleared first, so a rate from the previous currency or date cannot
            ' remain.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
            ' "Table.Cotizacion1venta" is a navigation path: the DataSet's table named Table, then
            ' the column. The binding is removed two lines later, once the first row's value has
            ' been copied.
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtMonedaCotizacion, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtMonedaCotizacion, "Table.Cotizacion2venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        Catch
            ' On any error both rates become "0", which triggers the warning in Finally.
            TxtMoneda1.Text = "0"
            TxtMoneda2.Text = "0"
        Finally
            ' The warning also runs after a successful fetch whose stored rate is 0.
            If TxtMoneda1.Text = "0" Or TxtMoneda2.Text = "0" Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets two independent precisions. The rate boxes follow a company-wide flag, and the rounding
    ''' used for totals follows the DECIMALES column of the currency in TextBox8.Tag.
    ''' </summary>
    Private Sub DecimalMoneda()
        ' Pregunto si se ven decimales
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' Only a result of exactly "0" turns rounding off. For example, DECIMALES "0" gives
        ' canDecimalesRedondeo 0, and any other result gives CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox8.Tag, EmpCodigo) = "0" Then
            canDecimalesRedondeo = 0
        Else
            canDecimalesRedondeo = CANDECIMALESIMPORTE
        End If

        ' These two boxes receive the line total and the amount written after each line, so they
        ' follow the currency's rounding rather than the company flag.
        TxtMoneda5.TxtMonedaDecimales = canDecimalesRedondeo
        TxtMoneda9.TxtMonedaDecimales = canDecimalesRedondeo

    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click

        Nuevo()

    End Sub

    ''' <summary>
    ''' This button prints the order; it does not edit it.
    ''' </summary>
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click

        Imprimir()

    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click

        Grabar()

    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click

        Cancelar()

    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click

        Eliminar()

    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click

        Primero()

    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click

        Anterior()

    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click

        Siguiente()

    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click

        Ultimo()

    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click

        Buscar()

    End Sub

    ''' <summary>
    ''' Volcar2 is the hover image that v_MouseMove makes visible, so it is the control under the
    ''' pointer when the user clicks.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click

        'MOUSE EN EL BOTON AGREGAR ENCIMA
        AgregarProductos()

    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click

        ' MOUSE EN EL BOTON BORRAR ENCIMA
        EliminarProductos()

    End Sub

    ''' <summary>
    ''' Swaps the idle image Borrar1 for the hover image Borrar2. b_MouseLeave reverses the swap.
    ''' </summary>
    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Borrar1.Visible = False
        Borrar2.Visible = True

    End Sub

    Private Sub b_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        Borrar1.Visible = True
        Borrar2.Visible = False

    End Sub

    ''' <summary>
    ''' Same swap for the add button: Volcar1 is hidden and Volcar2 is shown while the pointer is
    ''' over it.
    ''' </summary>
    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Volcar1.Visible = False
        Volcar2.Visible = True

    End Sub

    Private Sub v_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        Volcar1.Visible = True
        Volcar2.Visible = False

    End Sub

    ''' <summary>
    ''' Rebuilds dtProductos from the saved lines of the order in TextBox1. Each line goes through
    ''' the entry controls and MakeDatasetProductos exactly as a hand-entered line would, so LIN
    ''' numbering and formatting come out the same.
    ''' </summary>
    Private Sub CargarProductos()


        Dim dtProductosGuardados As New DataTable
        dtProductosGuardados = sentOrdenProduccion.DsRecorrerProductos(Val(TextBox1.Text))

        ' Empties the entry controls, so a leftover Tag or amount cannot leak into the first
        ' replayed line.
        AgregarNuevosProductos()
        ' With no rows left, MakeDatasetProductos numbers the replayed lines from LIN 1.
        dtProductos.Rows.Clear()

        Try
            Dim pos As Integer

            For pos = 0 To dtProductosGuardados.Rows.Count - 1

                TextBox9.Tag = dtProductosGuardados.Rows(pos).Item("CODPRODUCTO")
                TextBox9.Text = dtProductosGuardados.Rows(pos).Item("CODIGOBARRA")
                TextBox10.Tag = dtProductosGuardados.Rows(pos).Item("CODFORMULA")
                TextBox10.Text = dtProductosGuardados.Rows(pos).Item("PRODUCTO")

                ' aux and costo are form fields, reused later by CargarLineaProductos. The line
                ' total is their product: for example, CANTIDAD 3 and COSTO 12.5 put 37.5 into
                ' TxtMoneda5.
                aux = dtProductosGuardados.Rows(pos).Item("CANTIDAD")
                TxtMoneda3.TextoSQL(aux)

                costo = dtProductosGuardados.Rows(pos).Item("COSTO")
                TxtMoneda4.TextoSQL(costo)

                TxtMoneda5.TextoSQL(aux * costo)

                ' The row is appended only if estadoDetalle is not 2. With 2, it would overwrite
                ' the row at linea instead.
                MakeDatasetProductos()
                CargarMateriaPrima(1)

            Next

        Catch ex As Exception
            ' Any error stops the loop, but the Finally block still styles and binds whatever
            ' lines were loaded up to that point.
            MsgBox(ex.ToString)
        Finally
            dtProductosGuardados.Dispose()
            MakeStyleProductos()

            ' Each grid is bound and its last row selected only when at least one product line was
            ' loaded.
            If dtProductos.Rows.Count <> 0 Then

                dgMateriaPrima.DataSource = dtMateriaPrima
                'Seleccion de la ultima fila del datagrid
                Dim pos As Integer = dtMateriaPrima.Rows.Count - 1
                Dim selCells As New DataGridCell(pos, 0)
                dgMateriaPrima.CurrentCell = selCells

                dgProductos.DataSource = dtProductos
                'Seleccion de la ultima fila del datagrid
                pos = dtProductos.Rows.Count - 1
                selCells = New DataGridCell(pos, 0)
                dgProductos.CurrentCell = selCells

            Else
                ' With no lines, styles and sources are removed so the grids do not keep showing
                ' the previous order's rows.
                dgMateriaPrima.TableStyles.Clear()
                dgMateriaPrima.DataSource = Nothing
                dgProductos.TableStyles.Clear()
                dgProductos.DataSource = Nothing

            End If

            ' Clears the entry controls again, so the last replayed line does not stay in them.
            AgregarNuevosProductos()

        End Try

    End Sub

    ''' <summary>
    ''' The table name "dtProductos" must equal the MappingName in MakeStyleProductos, or the grid
    ''' will not apply the style. Quantity, cost and total are stored as the formatted text of the
    ''' amount boxes.
    ''' </summary>
    Private Sub MakeTableProductos()

        dtProductos = New DataTable("dtProductos")

        dtProductos.Clear()

        Dim dtcLinea As New DataColumn("LIN", GetType(Long))
        Dim dtcProductoCodigo As New DataColumn("CODPRODUCTO", GetType(Integer))
        Dim dtcFormula As New DataColumn("CODFORMULA", GetType(Integer))
        Dim dtcProductoCodigoBarra As New DataColumn("CODIGOBARRA", GetType(String))
        Dim dtcProducto As New DataColumn("PRODUCTO", GetType(String))
        Dim dtcmedida As New DataColumn("MEDIDA", GetType(String))
        Dim dtcCantidad As New DataColumn("CANTIDAD", GetType(String))
        Dim dtcProductoCosto As New DataColumn("COSTO", GetType(String))
        Dim dtcSubTotal As New DataColumn("TOTAL", GetType(String))

        dtProductos.Columns.Add(dtcLinea)
        dtProductos.Columns.Add(dtcProductoCodigo)
        dtProductos.Columns.Add(dtcFormula)
        dtProductos.Columns.Add(dtcProductoCodigoBarra)
        dtProductos.Columns.Add(dtcProducto)
        dtProductos.Columns.Add(dtcmedida)
        dtProductos.Columns.Add(dtcCantidad)
        dtProductos.Columns.Add(dtcProductoCosto)
        dtProductos.Columns.Add(dtcSubTotal)

    End Sub

    ''' <summary>
    ''' Writes the entry controls into dtProductos. With estadoDetalle 2 it overwrites the row at
    ''' linea; otherwise it appends a row.
    ''' </summary>
    Private Sub MakeDatasetProductos()

        If estadoDetalle = 2 Then

            dtProductos.Rows(linea).Item("CODPRODUCTO") = TextBox9.Tag
            dtProductos.Rows(linea).Item("CODFORMULA") = TextBox10.Tag
            dtProductos.Rows(linea).Item("CODIGOBARRA") = TextBox9.Text
            dtProductos.Rows(linea).Item("PRODUCTO") = TextBox10.Text
            ' The unit of measure is looked up by the product code in TextBox9.Tag. Val turns a
            ' non-numeric Tag into 0.
            dtProductos.Rows(linea).Item("MEDIDA") = funcion.Descripcion_Tabla("U.DESMEDIDA", "UNIDADMEDIDA U INNER JOIN PRODUCTOS P ON U.CODMEDIDA = P.CODMEDIDA", "P.CODPRODUCTO = " & Val(TextBox9.Tag) & "---", "", EmpCodigo)
            dtProductos.Rows(linea).Item("CANTIDAD") = TxtMoneda3.Text
            dtProductos.Rows(linea).Item("COSTO") = TxtMoneda4.Text
            dtProductos.Rows(linea).Item("TOTAL") = TxtMoneda5.Text

            ' Resets the edit state, so the next call appends unless a line is loaded for editing
            ' again.
            linea = -1
            estadoDetalle = 0

        Else

            ' LIN is one more than the current row count. For example, with 2 rows, i is 3, the
            ' new row sits at index 2 and gets LIN 3.
            i = dtProductos.Rows.Count + 1
            dtProductos.Rows.Add(dtProductos.NewRow)

            dtProductos.Rows(i - 1).Item("LIN") = i
            dtProductos.Rows(i - 1).Item("CODPRODUCTO") = TextBox9.Tag
            dtProductos.Rows(i - 1).Item("CODFORMULA") = TextBox10.Tag
            dtProductos.Rows(i - 1).Item("CODIGOBARRA") = TextBox9.Text
            dtProductos.Rows(i - 1).Item("PRODUCTO") = TextBox10.Text
            dtProductos.Rows(i - 1).Item("MEDIDA") = funcion.Descripcion_Tabla("U.DESMEDIDA", "UNIDADMEDIDA U INNER JOIN PRODUCTOS P ON U.CODMEDIDA = P.CODMEDIDA", "P.CODPRODUCTO = " & Val(TextBox9.Tag) & "---", "", EmpCodigo)
            dtProductos.Rows(i - 1).Item("CANTIDAD") = TxtMoneda3.Text
            dtProductos.Rows(i - 1).Item("COSTO") = TxtMoneda4.Text
            dtProductos.Rows(i - 1).Item("TOTAL") = TxtMoneda5.Text

        End If

        ' CDec throws on empty text, so a quantity and total must be present before this method is
        ' called.
        TxtMoneda8.TextoSQL(CDec(TxtMoneda3.Text))
        TxtMoneda9.TextoSQL(CDec(TxtMoneda5.Text))

    End Sub

    ''' <summary>
    ''' Builds the grid style. LIN and CODPRODUCTO have no column style, so the grid does not show
    ''' them.
    ''' </summary>
    Private Sub MakeStyleProductos()

        Dim tableStyle As New DataGridTableStyle
        tableStyle.MappingName = "dtProductos"
        tableStyle.AlternatingBackColor = Color.LightGray
        tableStyle.AllowSorting = False
        tableStyle.ReadOnly = True

        Dim clmFormula As New DataGridTextBoxColumn
        clmFormula.MappingName = "CODFORMULA"
        clmFormula.HeaderText = "Fórmula Nº"
        clmFormula.Width = 100
        tableStyle.GridColumnStyles.Add(clmFormula)

        Dim clmCodigoBarra As New DataGridTextBoxColumn
        clmCodigoBarra.MappingName = "CODIGOBARRA"
        clmCodigoBarra.HeaderText = "Producto"
        clmCodigoBarra.Width = 150
        tableStyle.GridColumnStyles.Add(clmCodigoBarra)

        Dim clmProducto As New DataGridTextBoxColumn
        clmProducto.MappingName = "PRODUCTO"
        clmProducto.HeaderText = ""
        ' The fixed columns total 700 pixels, and the product name takes the form width minus 820.
        ' For example, a 1200-pixel form gives it 380.
        clmProducto.Width = Me.Width - 820
        tableStyle.GridColumnStyles.Add(clmProducto)

        Dim clmMedida As New DataGridTextBoxColumn
        clmMedida.MappingName = "MEDIDA"
        clmMedida.HeaderText = "Medida"
        clmMedida.Width = 150
        tableStyle.GridColumnStyles.Add(clmMedida)

        Dim clmCantidad As New DataGridTextBoxColumn
        clmCantidad.MappingName = "CANTIDAD"
        clmCantidad.HeaderText = "Cantidad"
        clmCantidad.Width = 100
        clmCantidad.Alignment = HorizontalAlignment.Right
        tableStyle.GridColumnStyles.Add(clmCantidad)


        Dim clmCosto As New DataGridTextBoxColumn
        clmCosto.MappingName = "COSTO"
        clmCosto.HeaderText = "Costo"
        clmCosto.Width = 100
        clmCosto.Alignment = HorizontalAlignment.Right
        tableStyle.GridColumnStyles.Add(clmCosto)

        Dim clmSubTotal As New DataGridTextBoxColumn
        clmSubTotal.MappingName = "TOTAL"
        clmSubTotal.HeaderText = "Total"
        clmSubTotal.Width = 100
        clmSubTotal.Alignment = HorizontalAlignment.Right
        tableStyle.GridColumnStyles.Add(clmSubTotal)

        tableStyle.SelectionBackColor = Color.PaleGreen

        dgProductos.ReadOnly = True

        ' Cleared first because the style collection throws when a second style with the same
        ' MappingName is added.
        dgProductos.TableStyles.Clear()
        dgProductos.TableStyles.Add(tableStyle)

    End Sub

    ''' <summary>
    ''' Validates the entry controls, appends the line, refreshes the grid with the new last row
    ''' selected, and then calls AgregarMateriaPrima.
    ''' </summary>
    Private Sub AgregarProductos()

        If TextBox9.Text = "" Then
            Mensaje("Ingrese Fórmula", WinPopup1)
            AgregarNuevosProductos()
            Exit Sub
        End If

        ' The checks compare the text exactly, so only a blank or exactly "0" is rejected.
        Select Case TxtMoneda3.Text

            Case "0"
                Mensaje("La cantidad a producir no puede ser cero", WinPopup1)
                TxtMoneda3.Focus()
                Exit Sub
            Case ""
                Mensaje("Ingrese la cantidad a producir", WinPopup1)
                TxtMoneda3.Focus()
                Exit Sub
            Case Else

        End Select

        Select Case TxtMoneda4.Text
            Case "0"
                Mensaje("El producto ingresado no tiene costo", WinPopup1)
                TxtMoneda4.Focus()
                Exit Sub
            Case ""
                Mensaje("El producto ingresado no tiene costo", WinPopup1)
                TxtMoneda4.Focus()
                Exit Sub
            Case Else

        End Select
        ' The style is rebuilt before the data source is set, so the grid picks up the column
        ' mapping.
        MakeDatasetProductos()
        MakeStyleProductos()


        dgProductos.DataSource = dtProductos

        'Seleccion de la ultima fila del datagrid
        Dim pos As Integer = dtProductos.Rows.Count - 1
        Dim selCells As New DataGridCell(pos, 0)
        dgProductos.CurrentCell = selCells

        AgregarMateriaPrima()

        TextBox9.Focus()

    End Sub

    ''' <summary>
    ''' Resets the entry controls. The Tags are set to "0", so a later Val read yields 0 rather than
    ''' failing.
    ''' </summary>
    Private Sub AgregarNuevosProductos()

        TextBox9.Text = ""
        TextBox9.Tag = "0"
        TextBox10.Tag = "0"
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""

        ' cmdGrabar.Enabled tells whether the form is in edit mode. In that mode focus goes to
        ' product entry; otherwise it goes to cmdNuevo.
        If cmdGrabar.Enabled Then

            TextBox9.Focus()

        Else
            cmdNuevo.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Copies the row at linea back into the entry controls; linea must be a valid row index. The
    ''' total is recomputed from the stored quantity and cost, so it matches what
    ''' MakeDatasetProductos will write back when estadoDetalle is 2.
    ''' </summary>
    Private Sub CargarLineaProductos()


        aux = dtProductos.Rows(linea).Item("CANTIDAD")
        costo = dtProductos.Rows(linea).Item("COSTO")
        TextBox9.Tag = dtProductos.Rows(linea).Item("CODPRODUCTO")
        TextBox10.Tag = dtProductos.Rows(linea).Item("CODFORMULA")
        TextBox9.Text = dtProductos.Rows(linea).Item("CODIGOBARRA")
        TextBox10.Text = dtProductos.Rows(linea).Item("PRODUCTO")
        TxtMoneda3.TextoSQL(aux)
        TxtMoneda4.TextoSQL(costo)
        TxtMoneda5.TextoSQL(costo * aux)


    End Sub

End Class
End Namespace
